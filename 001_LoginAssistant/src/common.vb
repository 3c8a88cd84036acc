''' <summary>
''' Holds stand-alone form helpers that share no state. Two keystroke filters report whether a key
''' should be refused. Two age calculations work from a birth date and today's date. A lookup finds
''' a combo box item by its trimmed text.
''' </summary>
Module Common
    Public Function onlystring(ByVal KeyAscii As Integer) As Boolean
        Select Case KeyAscii
            Case 8
            Case Else
                ' True for a digit or symbol, the keys a name refuses; code 22 (Ctrl+V) also gives True.
                If InStr("0123456789.'~`!@#$%^&*()_+-={}[]:;'<>?|,./\""""", Chr(KeyAscii)) <> 0 Or KeyAscii = 22 Then
                    onlystring = True
                End If
        End Select
    End Function
    ''' <summary>
    ''' Returns True for any key except a digit or backspace, so True marks a key to refuse.
    ''' </summary>
    Public Function onlynumber(ByVal KeyAscii As Integer) As Boolean
        Select Case KeyAscii
            Case 8
            Case Else
                If InStr("0123456789", Chr(KeyAscii)) = 0 Then onlynumber = True
        End Select
    End Function
    ''' <summary>
    ''' Counts completed years, then rounds up once six or more months have passed since the last
    ''' birthday. Example: a year difference of 24, month difference of -6 and day difference of -10
    ''' give t4 = -7, so t2 = 5 months and t1 = 23; five is under six, so 23 is returned.
    ''' </summary>
    Public Function ageCalculation(ByVal date_of_birth As DateTime) As Integer
        Dim curr_month As Integer = Date.Today.Month.ToString
        Dim curr_year As Integer = Date.Today.Year.ToString
        Dim curr_date As Integer = Date.Today.Day.ToString
        Dim t1, t2, t3, t4 As Integer
        t1 = (Convert.ToInt16(curr_year) - Convert.ToInt16(date_of_birth.Year))
        t2 = (Convert.ToInt16(curr_month) - Convert.ToInt16(date_of_birth.Month))
        t3 = (Convert.ToInt16(curr_date) - Convert.ToInt16(date_of_birth.Day))
        If t3 < 0 Then
            t4 = t2 - 1
        Else
            t4 = t2
        End If
        If t4 < 0 Then t2 = t4 + 12 Else t2 = t4
        If t4 < 0 Then
            t1 = t1 - 1
        End If
        If t2 >= 6 And t1 >= 0 Then
            Return (t1 + 1)
        Else
            Return t1
        End If
    End Function
    ''' <summary>
    ''' Uses the same month arithmetic as ageCalculation but never rounds up, so it returns whole
    ''' completed years.
    ''' </summary>
    Public Function ageCalculation_IA(ByVal date_of_birth As DateTime) As Integer
        Dim curr_month As Integer = Date.Today.Month.ToString
        Dim curr_year As Integer = Date.Today.Year.ToString
        Dim curr_date As Integer = Date.Today.Day.ToString
        Dim t1, t2, t3, t4 As Integer
        t1 = (Convert.ToInt16(curr_year) - Convert.ToInt16(date_of_birth.Year))
        t2 = (Convert.ToInt16(curr_month) - Convert.ToInt16(date_of_birth.Month))
        t3 = (Convert.ToInt16(curr_date) - Convert.ToInt16(date_of_birth.Day))
        If t3 < 0 Then
            t4 = t2 - 1
        Else
            t4 = t2
        End If
        If t4 < 0 Then t2 = t4 + 12 Else t2 = t4
        If t4 < 0 Then
            t1 = t1 - 1
        End If
        If t2 < 0 Then
            Return t1 - 1
        Else
            Return t1
        End If
    End Function
    ''' <summary>
    ''' Returns the index of the first item whose trimmed text equals the trimmed input, or -1 when
    ''' none match or the box is empty.
    ''' </summary>
    Public Function GetComboText(ByVal StrComboText As String, ByVal TheComboBox As ComboBox) As Integer
        Dim ICount As Integer
        For ICount = 0 To TheComboBox.Items.Count - 1
            If TheComboBox.Items.Item(ICount).ToString.Trim() = StrComboText.Trim() Then
                GetComboText = ICount
                Exit Function
            End If
            GetComboText = -1
        Next ICount
        Return -1
    End Function
End Module
