''' <summary>
''' Looks up a fixed premium amount from the state, city, sales channel, product code and NRI flag
''' passed to its one shared method, and keeps nothing between calls. The state picks a branch
''' first, then the product code, then NRI status, then whether the city is "na". Finally the sales
''' channel sets the amount. Only Kerala, Maharashtra and Rajasthan with product code "ca" can yield
''' a nonzero amount, and every other combination returns 0.
''' </summary>
Public Class BoundaryCondition
    Public Shared Function getPremiumAmount(ByVal state As String, ByVal city As String, ByVal saleschannel As String, ByVal productcode As String, ByVal isNRI As Boolean) As Double
        ' Stays 0 unless a channel line below assigns it, so 0 is the result for any unlisted
        ' state, product, channel or city.
        Dim premiumamount As Double

        ' Only the state is lowered before matching, so "Kerala" and "KERALA" both reach the
        ' Kerala branch; a Nothing state raises an exception here.
        Select Case state.ToLower
            ' This branch and the other empty state branches assign nothing, so these states
            ' return 0.
            Case "andaman & nicobar island"


            Case "andhra pradesh", "arunachal pradesh", "assam", "bihar", "chandigarh", "dadra and nagar", "daman and diu", "delhi", "goa", "gujarat", "harayana", "himachal pradesh", "jammu and kashmir", "karnataka"


            Case "kerala"
                ' Here the product code is lowered, so "CA" also matches; the Maharashtra and
                ' Rajasthan branches compare it as given and accept only "ca".
                Select Case productcode.ToLower
                    Case "ca"
                        ' For NRI callers the city is ignored, and each channel maps to a flat
                        ' amount stepping by 2000 from 18000 for Agency up to 26000 for
                        ' Proprietory.
                        If (isNRI) Then
                            ' These are separate If lines, not ElseIf, but the channel strings all
                            ' differ, so at most one assigns; a channel not listed leaves the
                            ' result at 0.
                            If saleschannel = "Agency" Then premiumamount = 18000
                            If saleschannel = "CA & Broker" Then premiumamount = 20000
                            If saleschannel = "ICICI Bank" Then premiumamount = 22000
                            If saleschannel = "Bluechip" Then premiumamount = 24000
                            If saleschannel = "Proprietory" Then premiumamount = 26000
                        Else
                            ' A city of "na" gives the same flat table as the NRI path.
                            If city = "na" Then
                                If saleschannel = "Agency" Then premiumamount = 18000
                                If saleschannel = "CA & Broker" Then premiumamount = 20000
                                If saleschannel = "ICICI Bank" Then premiumamount = 22000
                                If saleschannel = "Bluechip" Then premiumamount = 24000
                                If saleschannel = "Proprietory" Then premiumamount = 26000
                            Else
                                ' Agency and CA & Broker pay only when paired with the named city;
                                ' for example Agency with "Rest of Kerala" matches no line and
                                ' returns 0, while the other three channels pay regardless of
                                ' city.
                                If saleschannel = "Agency" And city = "Cochin" Then premiumamount = 26000
                                If saleschannel = "CA & Broker" And city = "Rest of Kerala" Then premiumamount = 26000
                                If saleschannel = "ICICI Bank" Then premiumamount = 22000
                                If saleschannel = "Bluechip" Then premiumamount = 24000
                                If saleschannel = "Proprietory" Then premiumamount = 26000
                            End If
                        End If

                End Select


            Case "lakshadweep", "madhya pradesh"


            Case "maharashtra"
                Select Case productcode
                    Case "ca"
                        If (isNRI) Then
                            If saleschannel = "Agency" Then premiumamount = 18000
                            If saleschannel = "CA & Broker" Then premiumamount = 20000
                            If saleschannel = "ICICI Bank" Then premiumamount = 22000
                            If saleschannel = "Bluechip" Then premiumamount = 24000
                            If saleschannel = "Proprietory" Then premiumamount = 26000
                        Else
                            If city = "na" Then
                                If saleschannel = "Agency" Then premiumamount = 18000
                                If saleschannel = "CA & Broker" Then premiumamount = 20000
                                If saleschannel = "ICICI Bank" Then premiumamount = 22000
                                If saleschannel = "Bluechip" Then premiumamount = 24000
                                If saleschannel = "Proprietory" Then premiumamount = 26000
                            Else
                                ' Agency with "Mumbai" gives 18000 and CA & Broker with "Rest of
                                ' Maharasthra" gives 20000, the same as the flat table; swapping
                                ' those cities leaves the result at 0.
                                If saleschannel = "Agency" And city = "Mumbai" Then premiumamount = 18000
                                If saleschannel = "CA & Broker" And city = "Rest of Maharasthra" Then premiumamount = 20000
                                If saleschannel = "ICICI Bank" Then premiumamount = 22000
                                If saleschannel = "Bluechip" Then premiumamount = 24000
                                If saleschannel = "Proprietory" Then premiumamount = 26000
                            End If
                        End If

                End Select


            Case "manipur", "meghalaya", "mizoram", "nagaland", "orissa", "pondicherry", "punjab"


            Case "rajasthan"
                Select Case productcode
                    Case "ca"
                        If (isNRI) Then
                            If saleschannel = "Agency" Then premiumamount = 18000
                            If saleschannel = "CA & Broker" Then premiumamount = 20000
                            If saleschannel = "ICICI Bank" Then premiumamount = 22000
                            If saleschannel = "Bluechip" Then premiumamount = 24000
                            If saleschannel = "Proprietory" Then premiumamount = 26000
                        Else
                            If city = "na" Then
                                If saleschannel = "Agency" Then premiumamount = 18000
                                If saleschannel = "CA & Broker" Then premiumamount = 20000
                                If saleschannel = "ICICI Bank" Then premiumamount = 22000
                                If saleschannel = "Bluechip" Then premiumamount = 24000
                                If saleschannel = "Proprietory" Then premiumamount = 26000
                            Else
                                ' Worked case: Agency with "Jaipur" returns 22000 and CA & Broker
                                ' with "Rest of Rajasthan" returns 24000, each 4000 above the flat
                                ' table.
                                If saleschannel = "Agency" And city = "Jaipur" Then premiumamount = 22000
                                If saleschannel = "CA & Broker" And city = "Rest of Rajasthan" Then premiumamount = 24000
                                If saleschannel = "ICICI Bank" Then premiumamount = 22000
                                If saleschannel = "Bluechip" Then premiumamount = 24000
                                If saleschannel = "Proprietory" Then premiumamount = 26000
                            End If
                        End If

                End Select


            Case "sikkim", "tamil nadu", "tripura", "uttar pradesh", "west bengal", "newdelhi", "jharkhand", "uttaranchal", "chhattisgarh"


        End Select

        ' Non-NRI callers whose city is neither "na" nor the named one can still get an amount
        ' through the ICICI Bank, Bluechip or Proprietory lines.
        Return premiumamount
    End Function

End Class
