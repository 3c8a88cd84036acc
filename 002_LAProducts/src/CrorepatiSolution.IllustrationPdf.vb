Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.Element

Partial Public Class CrorepatiSolution
    Inherits Product


    ''' <summary>
    ''' Builds the whole illustration as one PDF under the application's PDFs folder and returns its
    ''' path. It reads row 0 of the "PremiumSummary" and "EBIResponse" tables and the first Term
    ''' rows of "InvestmentReturn", and Term has to be an integer. Pages in order: cover, goal
    ''' graphic, solution benefit illustration, customer declaration, product benefit illustration.
    ''' </summary>
    Protected Function CreateSNPPDF(ByVal dsSNP As DataSet) As String
        ' ApplicationBase is the folder the running application was loaded from. It is the root
        ' for both the Images folder read below and the PDFs folder written to. The subfolder
        ' names are joined to it by plain string concatenation with forward slashes, so both
        ' folders have to sit directly under that directory.
        Dim strAppPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' Stays unset until the Try block fills it with the Images folder path. Every picture file
        ' name is appended straight to it, so it has to end with a separator, and the trailing
        ' slash in that assignment supplies one.
        Dim strImagePath As String
        ' These reads run before the Try block. A missing table, a missing row 0, or an Age that
        ' is not an integer raises straight to the caller before the document is opened.
        Dim strGender As String = dsSNP.Tables("PremiumSummary").Rows(0).Item("Gender").ToString
        ' Convert.ToInt32 on a string throws FormatException for text that is not a whole number,
        ' including the empty string that a null cell becomes through ToString. It throws
        ' OverflowException for values outside the Integer range. The age printed on the pages is
        ' read again from the same cell as text, so it shows exactly what the dataset holds.
        Dim iAge As Integer = Convert.ToInt32(dsSNP.Tables("PremiumSummary").Rows(0).Item("Age").ToString)
        ' The name is FirstName, one space and LastName, all from row 0 of EBIResponse, a
        ' different table from the other row-0 values. For example, FirstName "X" and LastName "Y"
        ' give "X Y". If both fields are empty, the result is a single space.
        Dim strClientName As String = dsSNP.Tables("EBIResponse").Rows(0).Item("FirstName").ToString & " " & dsSNP.Tables("EBIResponse").Rows(0).Item("LastName").ToString
        ' Term stays a string so it can go straight into sentences such as "You will pay premiums
        ' for 15 years". It is turned into an integer only inside the Try block, first for the
        ' maturity age and then as the upper bound of both year loops, so a Term that is not a
        ' whole number is caught there and the method returns an empty path.
        Dim strTerm As String = dsSNP.Tables("PremiumSummary").Rows(0).Item("Term").ToString
        ' Every font is built once here and then shared by each chunk that names it. Sizes are in
        ' points: 6 to 9 for body text, table cells and disclaimers, and 10 to 13 for headings.
        ' Several variables hold identical settings, such as two 9-point normal fonts, so changing
        ' one variable restyles only the text that uses that variable.
        Dim fSmallTextData As Font = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.NORMAL)
        Dim fSmallTextData1 As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        Dim fDescTextData As Font = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.NORMAL)
        Dim fPHSubTopic As Font = FontFactory.GetFont("Verdana", 12, iTextSharp.text.Font.BOLD)
        Dim fSmallTextDisc As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        Dim fSmallTextDisc1 As Font = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.NORMAL)
        Dim fSmallText1 As Font = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.ITALIC)
        Dim fTopic As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD)
        ' Styles are bit flags combined with Or, so this font is both bold and underlined. The
        ' page heading font below is built the same way.
        Dim fTopicSUB As Font = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        ' Only this font passes an explicit colour. The others leave the colour to FontFactory's
        ' default.
        Dim fHeading As Font = FontFactory.GetFont("Verdana", 13, iTextSharp.text.Font.BOLD, iTextSharp.text.BaseColor.Black)
        Dim fTableData As Font = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.NORMAL)
        Dim fTableData1 As Font = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.NORMAL)
        Dim fPHHeading As Font = FontFactory.GetFont("Verdana", 13, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        ' The file name carries the current time down to seconds. Two runs within the same second
        ' resolve to the same path, and the later run replaces the earlier file. The PDFs folder
        ' is not created here and has to exist already.
        Dim strPDFPath As String = strAppPath & "/PDFs/" & "Crore_" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".pdf"
        Dim cb As PdfContentByte
        Dim cell As PdfPCell
        Dim ctModel As ColumnText
        Dim evnPage As itsEvents
        Dim imageLogo, imageEnd As Image
        Dim iYear As Integer
        Dim para As Paragraph
        Dim table As PdfPTable
        ' TablePlan is rebuilt three times near the end, once for the bullet notes and twice for
        ' three-column tables. Each new instance replaces the previous one only after that one has
        ' been added to the document.
        Dim TableCover, TablePlan, TableBIndex As PdfPTable
        Dim TextIntro As Phrase
        Dim StartPositionX, StartPositionY As Single
        Dim chunks As Chunk
        Dim ph As Phrase
        ' Used to assemble the longest disclaimer texts from several pieces before each goes into
        ' a single cell. A fresh builder is created for each text.
        Dim line As StringBuilder
        ' Holds the salutation plus the name, e.g. "Mr.X Y". It is reused on the cover, in the
        ' customer declaration and in the benefit illustration header.
        Dim strClientNameTitle As String
        ' Relative column widths passed to SetWidths. The array is replaced for each table that
        ' needs uneven columns.
        Dim widths() As Single
        ' Row counter for the eleven-column solution table loop. The later twenty-column loop
        ' counts with iYear instead.
        Dim i As Integer

        ' Any file already at this path is cleared first. This sits outside the Try, so a locked
        ' file makes the method throw before any PDF work starts.
        If System.IO.File.Exists(strPDFPath) = True Then
            System.IO.File.Delete(strPDFPath)
        End If

        ' A4 is 595 points wide. With a left margin of 40 and a right margin of 20, the text
        ' column is 535 points, and the table widths below are cut from that.
        Dim document As New iTextSharp.text.Document(PageSize.A4, 40, 20, 42, 35)
        ' Everything from here on runs inside the Try. An exception from any image, table or
        ' dataset lookup below is caught, shown to the user and turned into an empty return path.
        ' Failures in the setup above this point reach the caller directly.
        Try
            ' FileMode.Create truncates any file of the same name. The stream is handed to the
            ' writer, and closing the document at the end finishes the file and releases it.
            Dim writer As PdfWriter = PdfWriter.GetInstance(document, New System.IO.FileStream(strPDFPath, System.IO.FileMode.Create))
            ' The page event handler is attached before Open so that it is already in place for
            ' the first page.
            evnPage = New itsEvents
            writer.PageEvent = evnPage
            ' Open has to follow the writer and page event setup, and content added to the
            ' document reaches the file only once it is open.
            document.Open()

            '        Top image
            strImagePath = strAppPath & "/Images/"

            ' GetInstance reads the file from disk. If the file is missing or is not a readable
            ' image, the exception is caught by the Catch below and no path is returned.
            imageLogo = iTextSharp.text.Image.GetInstance(strImagePath & "CrorepatiMan.JPG")
            ' ScaleAbsolute stretches the cover picture to exactly 500 x 300 points, whatever its
            ' own proportions.
            imageLogo.ScaleAbsolute(500, 300)
            ' In the text flow, the spacing values add 30 points above the picture and 10 below
            ' it. The centre alignment places it in the middle of the 535-point text column.
            imageLogo.SpacingBefore = 30
            imageLogo.SpacingAfter = 10
            imageLogo.Alignment = Element.ALIGN_CENTER
            document.Add(imageLogo)

            ' The comparison ignores case. Any other value, including an empty gender, gets "Ms.".
            If strGender.ToUpper = "MALE" Then
                ' No space is inserted between the salutation and the name, so "Mr." with "X Y"
                ' gives "Mr.X Y". The same string is reused everywhere the client is named in the
                ' document.
                strClientNameTitle = "Mr." & strClientName
            Else
                strClientNameTitle = "Ms." & strClientName
            End If

            TableCover = New PdfPTable(1)
            cell = New PdfPCell
            ' One blank line in the small font separates the cover picture from the title box.
            para = New Paragraph(vbLf, fSmallTextData)
            document.Add(para)

            TextIntro = New Phrase
            ' The line feeds after the product name leave a gap, inside the same cell, between the
            ' 13-point bold underlined title and the 10-point bold "Presentation for" line.
            TextIntro.Add(New Chunk("OBTERO Crorepati Solution* " & vbLf & vbCrLf, fPHHeading))
            TextIntro.Add(New Chunk("Presentation for " & strClientNameTitle, fTopic))

            ' A one-column table serves as a boxed, shaded panel. Without a TotalWidth or
            ' LockedWidth, it takes iTextSharp's default share of the text column and is centred.
            TableCover = New PdfPTable(1)
            cell = New PdfPCell()
            With cell
                ' 15 is the sum of the TOP, BOTTOM, LEFT and RIGHT border flags (1 + 2 + 4 + 8),
                ' which draws a full box around the cover panel.
                .Border = 15
                ' Padding of 4 leaves 4 points of grey between the box edge and the text on every
                ' side, and the light grey background fills the whole cell.
                .Padding = 4.0
                .HorizontalAlignment = Element.ALIGN_CENTER
                .VerticalAlignment = Element.ALIGN_TOP
                .BackgroundColor = BaseColor.LightGray
                .Phrase = TextIntro
            End With
            TableCover.AddCell(cell)

            document.Add(TableCover)


            Dim frsPH As New Phrase
            ' The client's title is set in the bold 10-point font and the rest of the sentence in
            ' the normal 9-point font. Both chunks sit in one phrase, so they wrap as a single
            ' paragraph.
            chunks = New Chunk(strClientNameTitle, fTopic)
            frsPH.Add(chunks)
            chunks = New Chunk(" you have worked hard all your life to provide the maximum comfort and luxury for your family." _
                               & " During this journey, you have seen many people become crorepatis," _
                               & " some through sheer hard work and some by even playing games on television." _
                               & " You too have dreamt of having that magic number in your own bank account someday." _
                               & " At the same time, you have wondered what it will take to join that elite club.", fSmallTextData)

            frsPH.Add(chunks)

            para = New Paragraph(frsPH)
            para.Alignment = Element.ALIGN_JUSTIFIED
            ' The indents narrow this paragraph to 535 - 20 - 25 = 490 points inside the text
            ' column. The other indented body paragraphs in the document use the same 20 and 25,
            ' so their edges line up.
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            frsPH = New Phrase
            ' Chunks in a phrase are laid end to end with nothing inserted between them, so any
            ' space between the quoted product name and the words around it has to be part of the
            ' chunk strings. The leading line feed opens a blank line above this paragraph.
            chunks = New Chunk(vbLf + "In order to turn your dream into a reality, we have designed", fSmallTextData)
            frsPH.Add(chunks)
            chunks = New Chunk("""OBTERO Crorepati Solution""", fTopic)
            frsPH.Add(chunks)
            chunks = New Chunk("which will make your hard work bear fruit and enable you to reach your goal of an eight-digit bank balance." _
                               & " OBTERO Crorepati Solution offers the following benefits:", fSmallTextData)
            frsPH.Add(chunks)

            para = New Paragraph(frsPH)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            ' These two values are the bottom-left corner of the benefits picture. ScaleToFit caps
            ' the picture at 500 by 183 points, so it covers at most x 65 to 565 and y 90 to 273.
            ' That is above the 35-point bottom margin and inside the 595-point page width.
            Dim xpos As Single = 65
            Dim ypos As Single = 90

            imageEnd = iTextSharp.text.Image.GetInstance(strImagePath & "CrorepatiBenefits.jpg")
            ' ScaleToFit keeps the picture's proportions and only scales it until it fits within
            ' 500 x 183 points.
            imageEnd.ScaleToFit(500, 183)
            ' Once SetAbsolutePosition is applied below, the picture's placement comes only from
            ' those coordinates, so these spacing and alignment settings do not move it.
            imageEnd.SpacingBefore = 30
            imageEnd.SpacingAfter = 10
            imageEnd.Alignment = Element.ALIGN_CENTER
            ' An absolute position takes the image out of the text flow. It is drawn at x 65, y 90
            ' from the bottom-left corner and reserves no space, so the paragraphs above have to
            ' end before it on the page or they print over it.
            imageEnd.SetAbsolutePosition(xpos, ypos)
            document.Add(imageEnd)

            ' Starts page 2, so the goal graphic and its labels get a fresh page and the benefits
            ' picture stays on the cover page.
            document.NewPage()

            '            DataTable
            table = New PdfPTable(1)
            cell = Nothing
            ' With LockedWidth set, TotalWidth is used as given rather than as a share of the
            ' page: 595 - (40 + 20 + 50) = 485 points. Most tables below use the same 485 so their
            ' edges line up.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True

            frsPH = New Phrase
            ' The goal sentence reads Term from the dataset again. It is the same text as strTerm,
            ' so both print the same number of years.
            chunks = New Chunk("You want to become a crorepati in " + dsSNP.Tables("PremiumSummary").Rows(0).Item("Term").ToString + " years.", fPHSubTopic)
            frsPH.Add(chunks)
            chunks = New Chunk(vbLf & "Let’s see how this solution can help you!", fDescTextData)
            frsPH.Add(chunks)

            cell = New PdfPCell(frsPH)
            cell.PaddingLeft = 5.0
            ' 1 is Element.ALIGN_CENTER.
            cell.HorizontalAlignment = 1
            ' A border width of 0 removes the outline, leaving only the grey band as the heading
            ' background.
            cell.BorderWidth = 0.0F
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)
            ' Spacing is read when the table is passed to document.Add, so setting it after the
            ' cells are added still applies. Here 15 points go above the band and 15 below it.
            table.SpacingBefore = 15.0F
            table.SpacingAfter = 15.0F

            document.Add(table)

            ' Centred with the same 20- and 25-point indents, the line's centre sits at x 305,
            ' which is 2.5 points left of the text column's centre at 307.5.
            para = New Paragraph("This solution is designed using OBTERO Save n Protect (a non linked insurance plan).", fSmallTextData)
            para.Alignment = Element.ALIGN_CENTER
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            para = New Paragraph("You will purchase an OBTERO Save n Protect. You will pay premiums for " + strTerm + " years.", fSmallTextData)
            para.Alignment = Element.ALIGN_CENTER
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            '            DataTable
            table = New PdfPTable(2)
            cell = Nothing
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True

            ' Two columns: the headings "You may get" and "What you invest" form the first row,
            ' and their values follow in the same order in the second.
            cell = New PdfPCell(New Phrase(New Chunk("You may get", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("What you invest", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            ' The one-crore goal is fixed text and is not taken from the dataset, whereas the
            ' premium next to it is.
            cell = New PdfPCell(New Phrase(New Chunk("Rs. 1 crore after " + strTerm + " years", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            ' The premium is printed as stored in the dataset, with no number formatting. For
            ' example, a stored 50000 and a Term of 15 give "Rs. 50000 p.a. for 15 years".
            cell = New PdfPCell(New Phrase(New Chunk("Rs. " + dsSNP.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString + " p.a. for " + strTerm + " years", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            table.SpacingAfter = 15.0F
            table.SpacingBefore = 15.0F

            document.Add(table)

            ' This is the anchor of the page 2 graphic, in points from the bottom-left corner.
            ' Every label below is placed relative to it, so moving the image and its labels
            ' together means changing only these two values.
            StartPositionX = 80
            ' An anchor 550 points up puts the graphic's lower edge 842 - 550 = 292 points below
            ' the top of the A4 page.
            StartPositionY = 550

            ' The labels go straight onto the writer's direct content at fixed coordinates. They
            ' take no part in the flow and do not move the paragraphs that follow.
            cb = writer.DirectContent
            ' Maturity age is entry age plus term, e.g. 35 + 15 = 50. iYear holds this value only
            ' until the product table loop further down reuses it as a year counter, so it has to
            ' be printed before that loop.
            iYear = Convert.ToInt32(dsSNP.Tables("PremiumSummary").Rows(0).Item("Age").ToString) + Convert.ToInt32(strTerm)
            ' One ColumnText on the direct content is reused for every label. Each SetSimpleColumn
            ' call replaces the text and the rectangle, and nothing is drawn until Go is called,
            ' so each SetSimpleColumn and Go pair has to stay together.
            ctModel = New ColumnText(cb)

            ' The arguments are left x, lower y, right x, upper y, leading 5 and alignment. Each
            ' position is offset from the anchor, e.g. x = 80 + 50 = 130 and y = 550 + 95 = 645,
            ' with the right edge at 560.
            ctModel.SetSimpleColumn(New Phrase(New Chunk("Pay premium of Rs. " + dsSNP.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString + " p.a. for " + strTerm + " Years", fTableData1)), StartPositionX + 50, StartPositionY + 95, 560, 36, 5, Element.ALIGN_TOP)
            ctModel.Go()

            ' Scen1 amounts are shown as the 8% case and Scen2 amounts as the 6% case. The tables
            ' on the following pages use the same pairing, so a change here has to be matched
            ' there.
            ctModel.SetSimpleColumn(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalAmountAtVestingScen1").ToString & "@ 8% ARR*" & vbLf & vbLf & dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalAmountAtVestingScen2").ToString & " @ 6% ARR*", fTableData1)), StartPositionX + 350, StartPositionY + 105, 560, 36, 5, Element.ALIGN_TOP)
            ctModel.Go()

            ' This label sits at x 312, y 580 and the "after N years" line below it at x 323, y
            ' 574, 6 points lower and 11 points further right, so together they read as a two-line
            ' caption.
            ctModel.SetSimpleColumn(New Phrase(New Chunk("Maturity benefit 1 to be paid ", fTableData1)), StartPositionX + 232, StartPositionY + 30, 560, 36, 5, Element.ALIGN_TOP)
            ctModel.Go()

            ctModel.SetSimpleColumn(New Phrase(New Chunk("after " + strTerm + " years", fTableData1)), StartPositionX + 243, StartPositionY + 24, 560, 36, 5, Element.ALIGN_MIDDLE)
            ctModel.Go()

            ' The entry age label is at x 112 and the maturity age label at x 480, both at y 582,
            ' so the two ages appear at opposite ends of the graphic on the same level.
            ctModel.SetSimpleColumn(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Age").ToString + " years", fTableData1)), StartPositionX + 32, StartPositionY + 32, 560, 36, 5, Element.ALIGN_MIDDLE)
            ctModel.Go()

            ' This uses iYear while it still holds the maturity age computed above.
            ctModel.SetSimpleColumn(New Phrase(New Chunk(iYear.ToString + " years", fTableData1)), StartPositionX + 400, StartPositionY + 32, 560, 36, 5, Element.ALIGN_TOP)
            ctModel.Go()

            imageEnd = iTextSharp.text.Image.GetInstance(strImagePath & "SaveNProtect1.jpg")
            ' ScaleToFit keeps the proportions, so the graphic covers at most x 80 to 530 and y
            ' 550 to 690. Every label written above starts inside that area, which is why the
            ' labels use the same anchor values.
            imageEnd.ScaleToFit(450, 140)
            imageEnd.SpacingBefore = 30
            imageEnd.SpacingAfter = 10
            imageEnd.Alignment = Element.ALIGN_CENTER

            ' The picture uses the same anchor as the labels so they land on it. Being absolutely
            ' placed, it reserves no space in the text flow.
            imageEnd.SetAbsolutePosition(StartPositionX, StartPositionY)
            ' The picture is added after the labels but still ends up beneath them, because
            ' content on the writer's direct content is layered above what the document itself
            ' places on the page.
            document.Add(imageEnd)

            ' The fourteen line feeds push this footnote below the graphic, because the absolutely
            ' placed picture takes up no room in the flow. If the picture is moved or resized,
            ' this count has to change with it.
            para = New Paragraph(vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + "                 *ARR stands for assumed rate of return.", fSmallTextDisc)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)
            ' Three line feeds before the guarantee note separate it from the ARR footnote above.
            para = New Paragraph(vbLf + vbLf + vbLf + "* Guaranteed benefits are available only if all premiums are paid as per the premium paying term and the policy is in-force till the completion of entire policy term opted", fSmallTextDisc)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            ' The leading "1" ties this note to the "Maturity benefit 1" label drawn on the
            ' graphic.
            para = New Paragraph(vbLf + "1 If your policy offers guaranteed returns, then these will be clearly marked ""guaranteed"" in the Benefit Illustration. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns. The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.", fSmallTextDisc)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            ' This closing line uses the 7-point font rather than the 6-point disclaimer font used
            ' for the notes above it.
            para = New Paragraph(vbLf + "To know the details of this solution, please go through the ""Terms and conditions"" mentioned in the ""Customer Declaration"" section and the benefit illustrations of individual products as provided to you.", fSmallTextDisc1)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            ' Page 3 holds the solution benefit illustration: the header box, the premium and
            ' benefit summaries, and the year-by-year table.
            document.NewPage()

            '  Heading Bottom
            table = New PdfPTable(1)
            cell = Nothing
            ' The header box is 25 points narrower than the page column: 595 - (40 + 20 + 25) =
            ' 510.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 25))
            table.LockedWidth = True
            cell = New PdfPCell(New Phrase(New Chunk("Solution benefit illustration", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)
            table.SpacingBefore = 10.0F
            table.SpacingAfter = 10.0F
            document.Add(table)

            '            DataTable
            table = New PdfPTable(2)
            cell = Nothing
            ' Same 242.5-point halves as the two-column table on page 2. The heading with Colspan
            ' 2 fills the first row on its own.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True

            ' Colspan 2 makes the heading span both columns, and the next row supplies the two
            ' cells that complete the table.
            cell = New PdfPCell(New Phrase(New Chunk("Premiums payable", fTopic)))
            cell.PaddingLeft = 5
            cell.Colspan = 2
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Year 1 to " + strTerm, fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs. " + dsSNP.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString + " per annum", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)
            table.SpacingAfter = 10

            document.Add(table)

            ' This table has four rows: the heading spanning both columns, the column captions,
            ' the 8% row read from Scen1 and the 6% row read from Scen2, in that order.
            table = New PdfPTable(2)
            cell = Nothing
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True

            cell = New PdfPCell(New Phrase(New Chunk("Benefits Receivable", fTopic)))
            cell.PaddingLeft = 5
            cell.Colspan = 2
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Assumed rate of return", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Maturity benefit at the end of year " + strTerm, fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("8%", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalAmountAtVestingScen1").ToString, fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("6%", fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalAmountAtVestingScen2").ToString, fTopic)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            table.AddCell(cell)
            table.SpacingBefore = 10
            table.SpacingAfter = 10

            document.Add(table)


            ' Eleven columns: Year, Age and Annual Premium, then four per assumed rate. Each
            ' header row and each data row must add up to exactly 11 cells, otherwise the rows
            ' shift.
            table = New PdfPTable(11)
            cell = Nothing
            ' Eleven equal columns over 485 points are about 44.1 points each, so the longer
            ' captions wrap inside their cells.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True

            cell = New PdfPCell(New Phrase(New Chunk("Year", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.VerticalAlignment = ALIGN_MIDDLE
            ' Year, Age and Annual Premium have no bottom border, and the blank cells in the next
            ' row have no top border. Together they look like cells spanning both header rows
            ' without using a row span.
            cell.BorderWidthBottom = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Age", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.VerticalAlignment = ALIGN_MIDDLE
            cell.BorderWidthBottom = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Annual Premium", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidthBottom = 0
            table.AddCell(cell)

            ' The 6% block comes before the 8% block, and the loop below fills the fields ending
            ' in 6 and then those ending in 10 in that same order.
            cell = New PdfPCell(New Phrase(New Chunk("Assumed rate of return of 6%", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            ' Colspan 4 twice covers columns 4 to 11. With the three cells before it, the first
            ' header row holds 3 + 4 + 4 = 11 columns.
            cell.Colspan = 4
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Assumed rate of return of 8%", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.Colspan = 4
            table.AddCell(cell)

            ' These three blank cells fill columns 1 to 3 of the second header row, under Year,
            ' Age and Annual Premium. The eight captions that follow fill columns 4 to 11, four
            ' per rate.
            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.VerticalAlignment = ALIGN_MIDDLE
            cell.BorderWidthTop = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.VerticalAlignment = ALIGN_MIDDLE
            cell.BorderWidthTop = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.VerticalAlignment = ALIGN_MIDDLE
            cell.BorderWidthTop = 0
            table.AddCell(cell)

            ' The same four captions appear twice, first under the 6% heading and then under the
            ' 8% heading. The loop below writes its values in this caption order.
            cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed Additions + Estimated Bonuses", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated surrender value", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Loan Amount", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed Additions + Estimated Bonuses", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated surrender value", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Loan Amount", fSmallTextData)))
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)


            ' Year i reads row i - 1 of "InvestmentReturn", so that table needs at least Term
            ' rows; e.g. a Term of 15 uses rows 0 to 14. With fewer rows the lookup throws inside
            ' the Try, and this table is then never added. A Term of 0 leaves only the two header
            ' rows.
            For i = 1 To Convert.ToInt32(strTerm)


                ' The year number comes from the loop counter, not from the dataset, so row i - 1
                ' of InvestmentReturn is always shown as year i. For example, row 0 appears as
                ' year 1.
                cell = New PdfPCell(New Phrase(New Chunk(i.ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                ' Age and Annual Premium in the data rows come from the per-year rows of
                ' InvestmentReturn, not from PremiumSummary. These two cells drop their top
                ' border.
                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Age").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                cell.VerticalAlignment = ALIGN_MIDDLE
                cell.BorderWidthTop = 0
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("AnnualPremium").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                cell.VerticalAlignment = ALIGN_MIDDLE
                cell.BorderWidthTop = 0
                table.AddCell(cell)

                ' Fields ending in 6 feed the 6% block, and those ending in 10 feed the 8% block
                ' that follows.
                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Accumulated_Guaranteed_Addition_Estimated_Bonuse6").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Estimated_Death_Benefit6").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("SurrenderValue6").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Estimated_Loan6").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                ' From here, the four fields ending in 10 fill columns 8 to 11 under the 8%
                ' heading. With the three leading cells and the four 6% cells, each pass adds
                ' exactly 11 cells, so every iteration closes one row.
                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Accumulated_Guaranteed_Addition_Estimated_Bonuse10").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Estimated_Death_Benefit10").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("SurrenderValue10").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1).Item("Estimated_Loan10").ToString, fSmallTextData)))
                cell.HorizontalAlignment = ALIGN_CENTER
                table.AddCell(cell)
            Next

            table.SpacingBefore = 10.0F
            table.SpacingAfter = 10.0F

            ' HeaderRows is not set. If the year rows run past the bottom of the page, the table
            ' continues on the next page without repeating its two header rows.
            document.Add(table)


            ' The note uses the 7-point italic font and follows the table directly, so it moves
            ' down with however many year rows the Term produced.
            para = New Paragraph(New Phrase(New Chunk("Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. The above information must be read in conjunction with the sales brochures and policy documents.", fSmallText1)))
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            document.Add(para)

            ' Page 4 is the customer declaration. Everything up to the next NewPage flows onto it,
            ' and onto further pages if it overflows.
            document.NewPage()

            table = New PdfPTable(1)
            cell = Nothing
            ' A narrow title box: 595 - (40 + 20 + 200) = 335 points.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 200))
            table.LockedWidth = True

            ph = New Phrase
            ' The cell holds the 8-point bold underlined product name, then two line feeds, then
            ' the declaration line in 8-point normal, all inside one shaded cell.
            chunks = New Chunk("OBTERO Crorepati Solution" + vbLf + vbLf, fTopicSUB)
            ph.Add(chunks)
            chunks = New Chunk("Customer declaration for " & strClientNameTitle, fTableData)
            ph.Add(chunks)

            cell = New PdfPCell(ph)
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = 1
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            table.SpacingAfter = 20
            document.Add(table)

            ' Seven headings in the first row and seven values in the second, matched by position.
            table = New PdfPTable(7)
            cell = Nothing
            ' Seven equal columns over 485 points are about 69.3 points each. The 9-point captions
            ' wrap where they need more room.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True

            cell = New PdfPCell(New Phrase(New Chunk("Product name", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Policy term", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Premium payment term", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Premium payment mode", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Modal premium", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Annual premium", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Sum Assured", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BackgroundColor = BaseColor.LightGray
            table.AddCell(cell)

            ' The product name in the first value cell is fixed text, not read from the dataset.
            cell = New PdfPCell(New Phrase(New Chunk("OBTERO Save n Protect", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            ' The same Term value fills both the policy term column and the premium payment term
            ' column.
            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Term").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Term").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            ' ModeOfPayment goes under "Premium payment mode", BasePremium under "Modal premium",
            ' AnnualPremium under "Annual premium" and DeathBenefit under "Sum Assured". The
            ' second row must keep this order for each value to stay under the right caption.
            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("ModeOfPayment").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("BasePremium").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            table.AddCell(cell)

            table.SpacingAfter = 15
            document.Add(table)

            ' Relative widths of 15 : 15 : 450 over 485 points give about 15.2, 15.2 and 454.7
            ' points. Top-level bullets sit in the first column with their text spanning the other
            ' two. The sub-item sits in the second column, one step further in, behind an empty
            ' first cell.
            table = New PdfPTable(3)
            widths = New Single() {15, 15, 450}
            cell = Nothing
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True
            table.SetWidths(widths)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("I understand that:", fSmallTextData)))
            cell.Colspan = 2
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' Each top-level point is a pair: the bullet in the 15-point first column and the text
            ' spanning the second and third, which adds up to one full row of three.
            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("This is not a product brochure. I have separately gone through the product brochure of OBTERO Save n Protect (UIN: 105N004V02) provided to me and have taken the decision to opt for this solution after having fully understood the risk factors, product terms and conditions as briefly indicated below:", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' The sub-item row is an empty first cell, the "o" marker in the second and the text
            ' in the third with no span. Its text is therefore indented by one more 15-point
            ' column than the top-level texts.
            cell = New PdfPCell(New Phrase(New Chunk("o", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("OBTERO Save n Protect: Guaranteed addition, Vested bonuses, Maturity Additions, Extended Life Cover, Premium discontinuation, Surrender, Policy revival. etc.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("For the purpose of illustrations, the Company has assumed 6% and 8% as the rates of investment returns. The returns shown in the illustration are not guaranteed and they are not the upper or lower limits of what I might get back, as the value of my policy depends on a number of factors including future investment performance.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("The benefit of this solution shall become payable only if I continue to pay premiums for the entire policy term / premium payment term, as the case may be.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' The trailing line feed adds an empty line inside the cell, giving extra space after
            ' this point. The next point does the same.
            cell = New PdfPCell(New Phrase(New Chunk("The benefits available under this solution shall be as per product’s policy terms and conditions. " & vbLf, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("The premium quoted above is only base premium. The actual premium shall comprise of base premium, extra premium, if any, rider premium, if any service tax and swachh bharat cess (if applicable), as per applicable rates. The tax laws are subject to amendments from time to time. Please refer Benefit illustration for the details of the actual premium amount." & vbLf, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' Colspan 3 takes the whole row, and the three line feeds after the sentence leave
            ' blank space before the date line.
            cell = New PdfPCell(New Phrase(New Chunk("I " + strClientNameTitle + " hereby confirm that I have understood the solution features explained to me." & vbLf & vbLf & vbLf, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' The date line is left-aligned, while the dotted signature line and its caption below
            ' are right-aligned, so they sit on opposite sides of the table.
            cell = New PdfPCell(New Phrase(New Chunk("Date:..........................", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(".................................................", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Customer’s signature", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' Seven empty lines of vertical space between the signature block and the footer
            ' disclaimer.
            cell = New PdfPCell(New Phrase(New Chunk(vbLf & vbLf & vbLf & vbLf & vbLf & vbLf & vbLf, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' The footer uses the 6-point disclaimer font across all three columns and is the last
            ' row of the declaration table.
            cell = New PdfPCell(New Phrase(New Chunk("The names of the Company, Product names or fund options do not indicate their quality or future guidance on returns. Funds do not offer guaranteed or assured returns. Investments are subject to market risk © 2012, OBTERO Assurance Co. Ltd Registered Address: - OBTERO Towers, 12 Sample Road, Example Nagar, Mumbai-400001. Reg No: - 105. Insurance is the subject matter of the solicitation. For more details on the risk factors, term and conditions please read sales brochure carefully before concluding the sale. Advt. No: H/II/632/2012-13", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.BorderWidth = 0
            table.AddCell(cell)

            table.SpacingAfter = 15
            document.Add(table)

            ' The next page holds the product benefit illustration: its client header, the
            ' year-by-year table, the notes and the summary tables.
            document.NewPage()

            ' Five columns, and each row has to fill all five. Labels span two columns where a
            ' single value follows them, e.g. "Guaranteed SA :" (2) + value (1) + "Current Age :"
            ' (1) + value (1).
            table = New PdfPTable(5)
            cell = Nothing
            ' Five equal columns over the locked 485 points give 97 points each.
            table.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50))
            table.LockedWidth = True


            ' The first two rows each begin with an empty column, so the title and the "Prepared
            ' For" line start in the second column and span the remaining four.
            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Benefit Illustration of OBTERO Save n Protect", fSmallTextData)))
            cell.Colspan = 4
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Prepared For : " + strClientNameTitle, fSmallTextData)))
            cell.Colspan = 4
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' Guaranteed SA shows DeathBenefit, the same field printed as "Sum Assured" in the
            ' declaration table.
            cell = New PdfPCell(New Phrase(New Chunk("Guaranteed SA : ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.Colspan = 2
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)


            cell = New PdfPCell(New Phrase(New Chunk("Current Age : ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)
            cell.BorderWidth = 0
            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Age").ToString + " yrs", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Annualised premium (including taxes) :", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("PremiumInstallmentWithTax").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Term :", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Term").ToString + " yrs", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Installment premium (including taxes) :", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("PremiumInstallmentWithTax").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            ' A single-column label here completes the row as 2 + 1 + 1 + 1 = 5. Its text wraps if
            ' it is wider than the 97-point column.
            cell = New PdfPCell(New Phrase(New Chunk("Total first premium (including taxes)", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs. " + dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalFirstPremium").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Premium frequency :", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.Colspan = 2
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("ModeOfPayment").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Gender :", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_RIGHT
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Gender").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            table.AddCell(cell)

            Dim strSalesChannel As String
            ' SalesChannel is read once into a local and printed with a leading space.
            strSalesChannel = dsSNP.Tables("PremiumSummary").Rows(0).Item("SalesChannel").ToString
            cell = New PdfPCell(New Phrase(New Chunk(" " + strSalesChannel, fSmallTextData)))

            ' The Sales Channel row is the label across two columns, the value in the third and a
            ' blank cell spanning the last two, which completes the five columns.
            cell = New PdfPCell(New Phrase(New Chunk("Sales Channel :", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.Colspan = 2
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(" " + strSalesChannel, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.Colspan = 2
            cell.PaddingLeft = 2
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            table.AddCell(cell)


            table.SpacingBefore = 15.0F
            table.SpacingAfter = 15.0F
            document.Add(table)


            '            DataTable
            TableBIndex = New PdfPTable(20)
            cell = Nothing
            ' Twenty columns over 595 - (40 + 20 + 20) = 515 points are about 25.75 points each.
            ' This table is 30 points wider than the 485-point tables around it, and its captions
            ' and figures use the 6-point font to fit the narrow columns.
            TableBIndex.TotalWidth = (document.PageSize.Width - (document.LeftMargin + document.RightMargin + 20))
            TableBIndex.LockedWidth = True

            ' The first header row is a blank cell over the first four columns and one 8-column
            ' heading per rate: 4 + 8 + 8 = 20.
            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.Colspan = 4
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 6%", fSmallTextData)))
            cell.Colspan = 8
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 8%", fSmallTextData)))
            cell.Colspan = 8
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            ' The second header row has one caption per column, twenty in all: four shared
            ' columns, then eight for 6% and eight for 8%.
            cell = New PdfPCell(New Phrase(New Chunk("Policy Year", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Age", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Annual Premium", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            ' Accumulated Guaranteed Additions is a single column shared by both rates. That is
            ' why it sits under the blank 4-column heading rather than under either rate, and why
            ' the 8% block has no copy of it, leaving 8 columns on each side.
            cell = New PdfPCell(New Phrase(New Chunk("Accumulated" & vbLf & " Guaranteed" & vbLf & " Additions", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated" & vbLf & "Bonuses", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated" & vbLf & "Terminal " & vbLf & "Bonus", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed" & vbLf & "Additions + Estimated" & vbLf & "Bonuses", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            ' GSV1 and NGSV2 end in the digits 1 and 2 that start the two footnotes under the
            ' table.
            cell = New PdfPCell(New Phrase(New Chunk("GSV1", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("NGSV2", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Surrender Value", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Loan Amount", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated" & vbLf & "Bonuses", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated" & vbLf & "Terminal " & vbLf & "Bonus", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed" & vbLf & "Additions + Estimated" & vbLf & "Bonuses", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("GSV1", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("NGSV2", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Surrender Value", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Loan Amount", fSmallTextData1)))
            cell.HorizontalAlignment = ALIGN_CENTER
            TableBIndex.AddCell(cell)

            ' iYear is reused as the counter here, which overwrites the maturity age printed on
            ' page 2. Row iYear - 1 of "InvestmentReturn" supplies year iYear, so that table needs
            ' at least Term rows.
            For iYear = 1 To Convert.ToInt32(strTerm)

                ' Each pass writes Policy Year, Age, Annual Premium and the shared guaranteed
                ' addition, then sixteen rate fields. That is 20 cells, so every iteration closes
                ' exactly one row.
                cell = New PdfPCell(New Phrase(New Chunk(iYear.ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Age").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("AnnualPremium").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                ' Accumulated_Guaranteed_Addition has no rate suffix and is read once per row. The
                ' remaining 16 cells are 8 "6" fields followed by 8 "10" fields, in the same order
                ' as the headers.
                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Accumulated_Guaranteed_Addition").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Estimated_Bonuse6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("EstimatedTerminalBonus6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Accumulated_Guaranteed_Addition_Estimated_Bonuse6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Estimated_Death_Benefit6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Guaranteed_SV6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("NonGuaranteed_SV6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("SurrenderValue6").ToString, fSmallTextData1))) 'SurrenderValue
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Estimated_Loan6").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Estimated_Bonuse10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("EstimatedTerminalBonus10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Accumulated_Guaranteed_Addition_Estimated_Bonuse10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Estimated_Death_Benefit10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Guaranteed_SV10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("NonGuaranteed_SV10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("SurrenderValue10").ToString, fSmallTextData1))) 'SurrenderValue
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)

                cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(iYear - 1).Item("Estimated_Loan10").ToString, fSmallTextData1)))
                cell.HorizontalAlignment = ALIGN_CENTER
                TableBIndex.AddCell(cell)
            Next

            TableBIndex.SpacingBefore = 15.0F
            ' SpacingAfter is only 5 here, while the notes table that follows sets 15 before
            ' itself.
            TableBIndex.SpacingAfter = 5.0F

            ' As with the page 3 table, no header rows are declared. If a long Term carries the
            ' rows onto a further page, they continue there without captions.
            document.Add(TableBIndex)

            TablePlan = New PdfPTable(2)
            cell = Nothing
            ' Relative widths of 20 : 450 over 485 points give about 20.6 points for the bullet
            ' column and 464.4 for the text.
            widths = New Single() {20, 450}
            ' SetWidths gives relative widths, and the locked TotalWidth set next scales them, so
            ' the order of the two calls does not change the result.
            TablePlan.SetWidths(widths)
            TablePlan.TotalWidth = document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50)
            TablePlan.LockedWidth = True

            ' Footnotes for the "GSV1" and "NGSV2" headings; the leading 1 and 2 match the digits
            ' in those headings.
            cell = New PdfPCell(New Phrase(New Chunk("1Guaranteed Surrender Value(at Year end before paying Survival Benefits) includes cash value of bonuses accrued.", fSmallTextData)))
            cell.Colspan = 2
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("2Non Guaranteed Surrender Value(at year end befre paying survival benefit) includes Cash value of bonuses accrued.", fSmallTextData)))
            cell.Colspan = 2
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)


            ' An empty row across both columns separates the two footnotes from the bullet points
            ' below.
            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.Colspan = 2
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_CENTER
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            ' Bullet rows put the bullet in the narrow first column and the text in the wide
            ' second one, two cells per row.
            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("The above illustration is applicable to a non-smoker male/female standard (from medical, life style and occupation point of view) life.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("The main objective of the illustration is that the client is able to appreciate the features of the product and the flow of benefits in different circumstances with some level of quantification.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("•", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Once bonus is declared it is guaranteed.", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            ' StringBuilder.Append adds nothing between pieces, so the three parts join exactly as
            ' written, and any spacing has to be inside the strings.
            line = New StringBuilder
            line.Append("The above amounts assume that all premiums are paid when due. Further, the above death and surrender values are illustrated assuming that all the modal/installment premium payable in a policy year are paid")
            line.Append("(i.e. the event occurs at the end of the policy year). If death or surrender occur then only some of the modal/ installment premium are paid, then the death or surrender values will only consist of that premium")
            line.Append("that has been paid. Accordingly, the death or surrender values at a time other than at the end of the policy year will be lower than those illustrated above.")
            ' Colspan 2 lets this paragraph run across the bullet column as well, so it starts at
            ' the left edge of the table.
            cell = New PdfPCell(New Phrase(New Chunk(line.ToString, fSmallTextData)))
            cell.Colspan = 2
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            TablePlan.SpacingBefore = 15.0F
            TablePlan.SpacingAfter = 20.0F

            document.Add(TablePlan)

            TablePlan = New PdfPTable(3)
            cell = Nothing
            ' Relative widths of 250 : 100 : 100 over 485 points give about 269.4, 107.8 and 107.8
            ' points.
            widths = New Single() {250, 100, 100}
            TablePlan.SetWidths(widths)
            TablePlan.TotalWidth = document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50)
            TablePlan.LockedWidth = True


            ' In each of the first three rows, a leading cell with no border shifts the Age,
            ' Gender and Term boxes into the right two columns.
            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Age", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' Age and Term get " Years" appended, while Gender is printed exactly as stored.
            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Age").ToString + " Years", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Gender", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Gender").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Term", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Term").ToString + " Years", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' A row of three borderless cells, the first empty and the other two holding a space,
            ' gives a gap before the cover table.
            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            ' This is the caption row of the cover table, followed by one product row and a Total
            ' row. Only one product is listed, so the Total row shows the same DeathBenefit and
            ' AnnualPremium as the product row.
            cell = New PdfPCell(New Phrase(New Chunk("Type of Cover", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Amount of Cover", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Yearly Premium", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)


            cell = New PdfPCell(New Phrase(New Chunk("Save n Protect", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)
            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Total", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)


            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)
            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' Another spacer row of three borderless cells separates the cover table from the
            ' scenario table below.
            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)


            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            ' The first cell of the scenario caption row keeps its border and holds only a space,
            ' giving the label column an empty boxed caption.
            cell = New PdfPCell(New Phrase(New Chunk(" ", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' The first value column holds the Scen2 fields and the second holds the Scen1 fields.
            ' This keeps the 6%-then-8% pairing used on the earlier pages, where Scen2 is 6% and
            ' Scen1 is 8%.
            cell = New PdfPCell(New Phrase(New Chunk("Scenario 1 (@6%)", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Scenario 2 (@8%)", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' Guaranteed Sum Assured does not depend on the rate, so the same DeathBenefit value
            ' is printed in both scenario columns.
            cell = New PdfPCell(New Phrase(New Chunk("Guaranteed Sum Assured", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed Addition", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' Scen2 goes under the 6% column and Scen1 under the 8% column, as in the heading row
            ' above.
            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("AccumulatedGuaranteedAdditionScen2").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("AccumulatedGuaranteedAdditionScen1").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated Accumulated Bonus (Not Guaranteed)", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("AccumulatedBonusNoGuaranteedScen2").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("AccumulatedBonusNoGuaranteedScen1").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Estimated Terminal Bonus", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' Suffix 2 goes with the 6% column and suffix 1 with the 8% column, the same pairing
            ' as Scen2 and Scen1.
            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("EstimatedTerminalBonus2").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("EstimatedTerminalBonus1").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' The total maturity amount per scenario uses the same Scen2 and Scen1 fields shown on
            ' pages 2 and 3.
            cell = New PdfPCell(New Phrase(New Chunk("Estimated Total Maturity Amount", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalAmountAtVestingScen2").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Rs." + dsSNP.Tables("PremiumSummary").Rows(0).Item("TotalAmountAtVestingScen1").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Yield (excluding tax benefits)", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            ' Yield2 belongs to the 6% column and Yield1 to the 8% column.
            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Yield2").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0).Item("Yield1").ToString, fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            TablePlan.SpacingAfter = 20.0F
            TablePlan.SpacingAfter = 20.0F

            document.Add(TablePlan)

            TablePlan = New PdfPTable(3)
            cell = Nothing
            ' This third table uses the same three widths, but every cell below spans all three
            ' columns, so the widths only set the table's overall 485-point span.
            widths = New Single() {250, 100, 100}
            TablePlan.SetWidths(widths)
            TablePlan.TotalWidth = document.PageSize.Width - (document.LeftMargin + document.RightMargin + 50)
            TablePlan.LockedWidth = True

            ' Each remaining note is a single borderless cell across the full width, one per row.
            cell = New PdfPCell(New Phrase(New Chunk("SERVICE TAX AND swachh bharat cess (if applicable) WOULD BE LEVIED AS PER APPLICABLE TAX LAWS.", fSmallTextData)))
            cell.Colspan = 3
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            ' This note and those after it use the 6-point disclaimer font, smaller than the
            ' 9-point tax line above.
            cell = New PdfPCell(New Phrase(New Chunk("The above is based on an annual guaranteed addition of @3.5% p.a. on the Sum Assured compounded annually for the first 4 years and annual bonuses from the 5th year onwards. The rates of the annual bonuses are not guaranteed and will depend on the experience of the company in terms of investment return, mortality, expenses, etc.", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.BorderWidth = 0
            cell.HorizontalAlignment = ALIGN_LEFT
            TablePlan.AddCell(cell)

            line = New StringBuilder
            line.Append("For the purpose of illustrations we have used 6% and 8% as the higher and the lower rates of investment returns respectively, in the calculations. These are in accordance with the guidelines issued by the Life insurance Council and in ")
            line.Append("no way signify our expectations of investment return in the plan. The actual investment return may be higher or lower than the above rates.")
            cell = New PdfPCell(New Phrase(New Chunk(line.ToString, fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)


            cell = New PdfPCell(New Phrase(New Chunk("The investment returns shown should not be construed to be the range within which investment returns will fall.", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("* Low premium and high returns.", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Flexible rider options – design your own policy with riders at a minimal additional charge", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.Colspan = 3
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("$ Accident Benefit Rider- Cover your self against accidental death at very low costs.", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            cell.Colspan = 3
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Accident & Disability Benefit Rider- cover yourself comprehensively against disability/death due to accidents.", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            cell.Colspan = 3
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("$ Critical Illness Cover- obtain financial assistance for 9 Critical Illnesses.", fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.BorderWidth = 0
            cell.Colspan = 3
            TablePlan.AddCell(cell)

            line = New StringBuilder
            line.Append("As required by the Life Insurance Council please note ""Some benefits are guaranteed and some benefits are variable with returns based on the future performance of your Insurer carrying on Life Insurance business. If your policy offers")
            line.Append("guaranteed returns then these will be clearly marked ""guaranteed"" in the illustration table on this page. If your policy offers variable returns then the illustrations on this page will show two different rates of assumed future investment")
            line.Append("returns. These assumed rates of return are not guaranteed and they are not the upper or lower limits of what you might get back, as the value of your policy is dependant on a number of factors including future investment performance.")
            cell = New PdfPCell(New Phrase(New Chunk(line.ToString, fSmallTextDisc)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_JUSTIFIED
            cell.Colspan = 3
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            ' Empty full-width rows give a little space above the signature line and again before
            ' the date line.
            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.Colspan = 3
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Customer Signature: ________________________", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.Colspan = 3
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.Colspan = 3
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            cell = New PdfPCell(New Phrase(New Chunk("Date: _________________", fSmallTextData)))
            cell.PaddingLeft = 5
            cell.HorizontalAlignment = ALIGN_LEFT
            cell.Colspan = 3
            cell.BorderWidth = 0
            TablePlan.AddCell(cell)

            TablePlan.SpacingAfter = 20.0F
            TablePlan.SpacingAfter = 20.0F

            document.Add(TablePlan)


        Catch ex As Exception
            ' MessageBox.Show blocks until the user closes it. Only the exception's message is
            ' shown, with StrProductName as the caption, and the exception goes no further.
            MessageBox.Show(ex.Message, StrProductName)
            ' An empty path is the failure signal to the caller, and the Finally block below still
            ' closes the document.
            strPDFPath = ""
        Finally
            ' This runs whether or not an earlier step failed. Closing writes the end of the PDF
            ' and releases the file. A failure inside the Try is shown and an empty path is
            ' returned, so the caller opens no incomplete PDF.
            document.Close()
        End Try
        ' Returns the full path of the finished PDF on success and an empty string when the Try
        ' block failed. Exceptions raised before the Try propagate instead of returning.
        Return strPDFPath
    End Function

End Class
