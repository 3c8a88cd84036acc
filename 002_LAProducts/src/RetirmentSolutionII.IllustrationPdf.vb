' Builds a multi-page PDF sales illustration for one customer from a DataSet, using iTextSharp,
' and returns where it was written. Customer, premium and maturity figures come from row 0 of the
' PremiumSummary and EBIResponse tables, and the year-by-year rows come from InvestmentReturn, one
' row per policy year. Layout is done in two ways. Most content is added to the Document in flow
' order: paragraphs, images and PdfPTable grids. One diagram and its labels are placed at fixed
' page coordinates through the writer's direct content instead. The Document must be opened after
' the PdfWriter is bound to it and closed at the end, which finishes and releases the output
' stream.
#Region " Imports"
Imports System.IO
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
#End Region

Partial Public Class RetirmentSolutionII
    Inherits Product

#Region "SnP Crorepati"

    ''' <summary>
    ''' Produces the illustration at the fixed path PDFs/Crorpati.pdf under the application base
    ''' directory and returns that path, or an empty string when building the pages throws. dsSNP
    ''' must hold a PremiumSummary table and an EBIResponse table, each with at least one row. It
    ''' must also hold an InvestmentReturn table with at least as many rows as the Term value. Pages
    ''' are separated by four explicit NewPage calls, giving a cover page, a solution summary, a
    ''' year-by-year table, a customer declaration and a detailed benefit illustration. Long tables
    ''' can push this past five pages.
    ''' </summary>
    Protected Function CreateSNPPDF(ByVal dsSNP As DataSet) As String
        ' Every image and output path is built from this base directory. The Images and PDFs
        ' folders must therefore exist beside the running application, not relative to the current
        ' working directory.
        Dim base As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' Only row 0 of PremiumSummary is read anywhere in this method, so a quote is expected to
        ' arrive as a single summary row. A non-numeric Age throws here, before the Try block.
        Dim strAge As Integer = Convert.ToInt32(dsSNP.Tables("PremiumSummary").Rows(0)("Age").ToString())
        Dim strgender As String = dsSNP.Tables("PremiumSummary").Rows(0)("Gender").ToString()
        Dim imagePath As String = base & "/Images/"
        Dim pdfPath As String = base & "/PDFs/Crorpati.pdf"
        ' The full name is first and last name joined by one space. If both fields are empty, the
        ' result is a single space.
        Dim strFullName As String = dsSNP.Tables("EBIResponse").Rows(0)("FirstName").ToString() & " " & dsSNP.Tables("EBIResponse").Rows(0)("LastName").ToString()
        ' Term is kept as text and converted to an integer separately wherever a count is needed:
        ' for the maturity age and for the loop bounds of both yearly tables. A non-numeric Term
        ' therefore fails inside the Try, at the first of those conversions.
        Dim strTerm As String = dsSNP.Tables("PremiumSummary").Rows(0)("Term").ToString()

        ' The font fields are all Verdana and differ only in size and style. Several pairs are
        ' identical: FContent and Fbenifit are both 9-point normal, FTable6 and FContent_Inner6
        ' are both 6-point normal, and FContent_Inner7 and FColumn7 are both 7-point normal.
        ' Changing one member of a pair leaves the text set in the other unchanged.
        Dim FContent As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.NORMAL)
        Dim FTable6 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        Dim Fbenifit As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.NORMAL)
        Dim fCaptionInner As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 12, iTextSharp.text.Font.BOLD)
        Dim FContent_Inner6 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        Dim FContent_Inner7 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.NORMAL)
        Dim FContent_Inner As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.ITALIC)
        Dim fCaption As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD)
        ' Bold and underline are bit flags, so Or combines them into one style value.
        Dim FHeading8 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        Dim FCaption13 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 13, iTextSharp.text.Font.BOLD, iTextSharp.text.BaseColor.Black)
        Dim FContent_Inner8 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.NORMAL)
        Dim FColumn7 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.NORMAL)
        Dim FContent13 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Verdana", 13, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)

        'Delete the file if Already exists.
        If File.Exists(base & "/PDFs/Crorpati.pdf") Then
            ' Every call writes to the same path, so a second call replaces the previous output.
            ' When the file is open elsewhere, the delete throws before the Try.
            File.Delete(base & "/PDFs/Crorpati.pdf")
        End If
        ' A4 page with left, right, top and bottom margins of 40, 20, 42 and 35 points. The page
        ' is 595 points wide, so the usable text width is 595 - 40 - 20 = 535. The Document is
        ' created outside the Try so that the Finally block can always close it.
        Dim doc As Document = New Document(PageSize.A4, 40, 20, 42, 35)
        Try

            ' The writer must be bound to the Document before Open. FileMode.Create creates the
            ' file or truncates an existing one. The stream is handed to the writer and is closed
            ' when the Document is closed in the Finally block.
            Dim docWriter As PdfWriter = PdfWriter.GetInstance(doc, New FileStream(pdfPath, FileMode.Create))
            ' The page event handler is attached before Open, so it is already in place when the
            ' first page begins.
            Dim events As itsEvents = New itsEvents()
            docWriter.PageEvent = events

            ' Content can only be added after this call. Everything added before the first NewPage
            ' lands on the cover page.
            doc.Open()

            ' A missing image file throws here, inside the Try. The user sees the message and the
            ' method returns an empty path.
            Dim imageMan As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(imagePath & "CrorepatiMan.JPG")
            ' ScaleAbsolute stretches the cover image to exactly 500 by 300 points, whatever its
            ' original aspect ratio. The spacing and centring below apply because this image stays
            ' in the normal text flow.
            imageMan.ScaleAbsolute(500, 300)
            imageMan.SpacingBefore = 30.0F
            imageMan.SpacingAfter = 10.0F
            imageMan.Alignment = iTextSharp.text.Image.ALIGN_CENTER
            doc.Add(imageMan)

            Dim CustName As String = ""
            ' Gender is compared case-insensitively against MALE. Any other value, including an
            ' empty one, gets the Ms. prefix. For example, gender "male" with first and last name
            ' A and B gives "Mr.A B", with no space after the title.
            If (strgender.ToUpper() = "MALE") Then
                CustName = "Mr." & strFullName
            Else
                CustName = "Ms." & strFullName
            End If

            Dim tblName As PdfPTable = New PdfPTable(1)
            Dim Cell As PdfPCell = New PdfPCell()
            '/////Text Box 2
            Dim paraName As Paragraph = New Paragraph(ControlChars.Lf, FContent)
            doc.Add(paraName)

            '/////////Prepared for Name
            Dim phNameBox As Phrase = New Phrase()

            ' The title and the "Presentation for" line are two chunks in one Phrase, so both sit
            ' in the same shaded cell. The line feeds between them give the vertical gap.
            Dim chNamePrepair As Chunk = New Chunk("OBTERO Evergreen Crorepati Solution* " & ControlChars.Lf & ControlChars.CrLf, FContent13)
            phNameBox.Add(chNamePrepair)
            chNamePrepair = New Chunk("Presentation for " & CustName, fCaption)
            phNameBox.Add(chNamePrepair)

            tblName = New PdfPTable(1)
            Cell = New PdfPCell()
            With Cell
                ' In iTextSharp, border sides are bit flags (top 1, bottom 2, left 4, right 8), so
                ' 15 draws all four sides of the name box.
                .Border = 15
                .Padding = 4
                .HorizontalAlignment = Element.ALIGN_CENTER
                .VerticalAlignment = Element.ALIGN_TOP
                .BackgroundColor = iTextSharp.text.BaseColor.LightGray
                .Phrase = phNameBox
            End With

            ' A one-column table spans the full text width by default. That is what makes the
            ' shaded box stretch across the page.
            tblName.AddCell(Cell)
            doc.Add(tblName)

            Dim phInner As Phrase = New Phrase()
            ' The greeting paragraph is built from chunks so that the customer's name can appear
            ' in bold 10-point type while the rest stays in 9-point normal text.
            Dim ch As Chunk = New Chunk(CustName, fCaption)
            phInner.Add(ch)

            ch = New Chunk(" you have worked hard all your life to provide the maximum comfort and luxury for your family. During this journey, you have seen many people become crorepatis, some through sheer hard work and some by even playing games on television. You too have dreamt of having that magic number in your own bank account someday. At the same time, you have wondered what it will take to join that elite club.", FContent)
            phInner.Add(ch)
            Dim para As Paragraph = New Paragraph(phInner)
            para.Alignment = Element.ALIGN_JUSTIFIED
            ' Indents of 20 points on the left and 25 on the right narrow the body text inside the
            ' page margins. The same pair is repeated for every prose paragraph, so the text
            ' column lines up across pages.
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            phInner = New Phrase()
            ' The second paragraph mixes fonts the same way: plain text, then the bold quoted
            ' solution name, then plain text again.
            ch = New Chunk(ControlChars.Lf & "In order to turn your dream into a reality, we have designed", FContent)
            phInner.Add(ch)
            ch = New Chunk("""OBTERO Evergreen Crorepati Solution""", fCaption)
            phInner.Add(ch)
            ch = New Chunk("which will make your hard work bear fruit and enable you to reach your goal of an eight-digit bank balance. OBTERO Evergreen Crorepati Solution offers the following benefits:", FContent)
            phInner.Add(ch)

            'Paragraph 2 
            para = New Paragraph(phInner)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            ' Absolute coordinates are measured in points from the lower-left corner of the page.
            Dim xaxis1 As Single = 65
            Dim yaxis1 As Single = 90

            Dim imageBenifits As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(imagePath & "CrorepatiBenefits.jpg")
            ' ScaleToFit keeps the aspect ratio and shrinks the image until it fits within 500 by
            ' 183 points.
            imageBenifits.ScaleToFit(500, 183)
            imageBenifits.SpacingBefore = 30.0F
            imageBenifits.SpacingAfter = 10.0F
            imageBenifits.Alignment = iTextSharp.text.Image.ALIGN_CENTER
            ' With an absolute position, the image is drawn at (65, 90) and takes no room in the
            ' text flow. Its right edge stays at or below 65 + 500 = 565 points and its top at or
            ' below 90 + 183 = 273 points. That keeps it in the lower part of the cover page,
            ' below the flowing paragraphs, as long as they stay short.
            imageBenifits.SetAbsolutePosition(xaxis1, yaxis1)
            doc.Add(imageBenifits)

            ' Starts the solution summary page.
            doc.NewPage()

            Dim rptTable As PdfPTable = New PdfPTable(1)
            Cell = Nothing
            ' The locked width is the page width minus both margins minus a further 50 points. On
            ' A4 that is 595 - (40 + 20 + 50) = 485 points. Tables are centred by default, so the
            ' extra 50 points are split evenly on both sides.
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True

            phInner = New Phrase()
            ' The heading reads Term from the data row again. It holds the same value as strTerm.
            ch = New Chunk("You want to become a crorepati in " & dsSNP.Tables("PremiumSummary").Rows(0)("Term").ToString() & " years.", fCaptionInner)
            phInner.Add(ch)
            ch = New Chunk(ControlChars.Lf & "Let’s see how this solution can help you!", Fbenifit)
            phInner.Add(ch)
            ' The Phrase is given to the cell constructor, so its chunks keep their own fonts: a
            ' 12-point bold heading and a 9-point second line.
            Cell = New PdfPCell(phInner)
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)

            ' Spacing before and after only takes effect once the table is added to the Document,
            ' so setting it after the cells are filled works the same as setting it before.
            rptTable.SpacingBefore = 15
            rptTable.SpacingAfter = 15
            doc.Add(rptTable)

            para = New Paragraph("This solution is designed using OBTERO Evergreen Save n Protect (a non linked insurance plan).", FContent)
            para.Alignment = Element.ALIGN_CENTER
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            para = New Paragraph("You will purchase an OBTERO Evergreen Save n Protect. You will pay premiums for " & strTerm & " years.", FContent)
            para.Alignment = Element.ALIGN_CENTER
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            ' A two-column table with a header row of two captions and one value row. Cells are
            ' placed left to right and wrap to a new row after every second cell, so the order of
            ' the AddCell calls fixes which value sits under which caption.
            rptTable = New PdfPTable(2)
            Cell = Nothing
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True


            Cell = New PdfPCell(New Phrase(New Chunk("You may get", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("What you invest", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            ' The one-crore target is fixed text. Only the number of years comes from the data.
            Cell = New PdfPCell(New Phrase(New Chunk("Rs. 1 crore after " & strTerm & " years", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            ' What the customer invests is the AnnualPremium field of the summary row, shown as a
            ' yearly amount over Term years.
            Cell = New PdfPCell(New Phrase(New Chunk("Rs. " & dsSNP.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString() & " p.a. for " & strTerm & " years", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            rptTable.SpacingAfter = 15
            rptTable.SpacingBefore = 15

            doc.Add(rptTable)

            ' These two values are the lower-left corner of the diagram image below. Every label
            ' drawn through ColumnText is offset from them, so moving the diagram means changing
            ' these two values, not each label.
            Dim xaxis As Single = 80
            Dim yaxis As Single = 550
            ' Direct content is drawn straight onto the current page, outside the flow of
            ' paragraphs and tables. Text written here takes up no flow space.
            Dim cb As PdfContentByte = docWriter.DirectContent

            ' The maturity age is the current age plus the term, for example 35 + 20 = 55. Both
            ' values must be numeric strings, or the conversion throws and the catch below handles
            ' it.
            Dim MaturityAge As Integer = Convert.ToInt32(dsSNP.Tables("PremiumSummary").Rows(0)("Age").ToString()) + Convert.ToInt32(strTerm)
            ' One ColumnText is reused for every label. Each SetSimpleColumn call replaces both
            ' the text and the rectangle, and Go draws it. If a Go call were skipped, that label
            ' would be lost when the next SetSimpleColumn replaced it.
            Dim ct As ColumnText = New ColumnText(cb)
            ' The rectangle runs from x 130 to 560. Its y values are 645 and 36. iTextSharp orders
            ' the two y values itself, so the label starts at y 645 and may fall no lower than 36.
            ' The leading of 5 sets the line spacing.
            ct.SetSimpleColumn(New Phrase(New Chunk("Pay premium of Rs. " & dsSNP.Tables("PremiumSummary").Rows(0)("PremiumInstallment").ToString() & " p.a. for " & strTerm & " Years", FColumn7)), xaxis + 50, yaxis + 95, 560, 36, 5, Element.ALIGN_TOP)
            ct.Go()
            ' The two maturity amounts share one column, starting at x 430 and y 655, separated by
            ' two line feeds. The first is the Scen1 field and the second the Scen2 field.
            ct.SetSimpleColumn(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("TotalAmountAtVestingScen1").ToString() & "@ 8% ARR*" & ControlChars.Lf & ControlChars.Lf & dsSNP.Tables("PremiumSummary").Rows(0)("TotalAmountAtVestingScen2").ToString() & " @ 6% ARR*", FColumn7)), xaxis + 350, yaxis + 105, 560, 36, 5, Element.ALIGN_TOP)
            ct.Go()
            ' This label and the next form a two-line caption placed by hand. The second part
            ' starts 11 points further right and 6 points lower, at (323, 574) against (312, 580).
            ct.SetSimpleColumn(New Phrase(New Chunk("Maturity benefit 1 to be paid ", FColumn7)), xaxis + 232, yaxis + 30, 560, 36, 5, Element.ALIGN_TOP)
            ct.Go()
            ct.SetSimpleColumn(New Phrase(New Chunk("after " & strTerm & " years", FColumn7)), xaxis + 243, yaxis + 24, 560, 36, 5, Element.ALIGN_MIDDLE)
            ct.Go()

            ' The current age and the maturity age are drawn at the same height, y 582, at x 112
            ' and x 480. They mark the two ends of the diagram.
            ct.SetSimpleColumn(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Age").ToString() & " years", FColumn7)), xaxis + 32, yaxis + 32, 560, 36, 5, Element.ALIGN_MIDDLE)
            ct.Go()
            ct.SetSimpleColumn(New Phrase(New Chunk(MaturityAge.ToString() & " years", FColumn7)), xaxis + 400, yaxis + 32, 560, 36, 5, Element.ALIGN_TOP)
            ct.Go()

            Dim imageSaveNProtect1 As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(imagePath & "SaveNProtect1.jpg")
            ' The diagram keeps its aspect ratio within 450 by 140 points. Placed at (80, 550), it
            ' spans at most x 80 to 530 and y 550 to 690, which is the area the labels above are
            ' positioned over.
            imageSaveNProtect1.ScaleToFit(450, 140)
            imageSaveNProtect1.SpacingBefore = 30.0F
            imageSaveNProtect1.SpacingAfter = 10.0F
            imageSaveNProtect1.Alignment = iTextSharp.text.Image.ALIGN_CENTER
            imageSaveNProtect1.SetAbsolutePosition(xaxis, yaxis)
            doc.Add(imageSaveNProtect1)

            ' The diagram and its labels take no flow space, so fourteen line feeds are needed to
            ' push the ARR footnote down below them. If the diagram is moved or resized, this
            ' count has to change with it.
            para = New Paragraph(New String(ControlChars.Lf, 14) & "                 *ARR stands for assumed rate of return.", FContent_Inner6)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)
            ' The asterisk footnote is separated from the ARR note by three blank lines. The
            ' footnote numbered 1 follows with one blank line.
            para = New Paragraph(ControlChars.Lf & ControlChars.Lf & ControlChars.Lf & "* Guaranteed benefits are available only if all premiums are paid as per the premium paying term and the policy is in-force till the completion of entire policy term opted", FContent_Inner6)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)
            para = New Paragraph(ControlChars.Lf & "1 If your policy offers guaranteed returns, then these will be clearly marked ""guaranteed"" in the Benefit Illustration. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns. The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.", FContent_Inner6)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            ' The closing pointer to the declaration section uses 7-point type, one size up from
            ' the 6-point footnotes.
            para = New Paragraph(ControlChars.Lf & "To know the details of this solution, please go through the ""Terms and conditions"" mentioned in the ""Customer Declaration"" section and the benefit illustrations of individual products as provided to you.", FContent_Inner7)
            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            ' Starts the year-by-year illustration page.
            doc.NewPage()

            rptTable = New PdfPTable(1)
            Cell = Nothing
            ' This heading table is wider than the others: 595 - (40 + 20 + 25) = 510 points,
            ' against 485 for the tables below it.
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 25)
            rptTable.LockedWidth = True
            Cell = New PdfPCell(New Phrase(New Chunk("Solution benefit illustration", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            rptTable.SpacingBefore = 10
            rptTable.SpacingAfter = 10
            doc.Add(rptTable)

            ' The premiums table has a heading spanning both columns, then one row pairing the
            ' year range with the annual premium.
            rptTable = New PdfPTable(2)
            Cell = Nothing
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True

            Cell = New PdfPCell(New Phrase(New Chunk("Premiums payable", fCaption)))
            Cell.PaddingLeft = 5
            ' Colspan 2 fills the whole row, so the next cell starts a new row.
            Cell.Colspan = 2
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Year 1 to " & strTerm, fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Rs. " & dsSNP.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString() & " per annum", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            rptTable.SpacingAfter = 10
            doc.Add(rptTable)

            ' Benefits table: a heading spanning both columns, a caption row, then one row per
            ' assumed rate. The 8% row reads the Scen1 maturity field and the 6% row reads Scen2,
            ' the same pairing as the diagram labels.
            rptTable = New PdfPTable(2)
            Cell = Nothing
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True

            Cell = New PdfPCell(New Phrase(New Chunk("Benefits Receivable", fCaption)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 2
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Assumed rate of return", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Maturity benefit at the end of year " & strTerm, fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("8%", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("TotalAmountAtVestingScen1").ToString(), fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("6%", fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("TotalAmountAtVestingScen2").ToString(), fCaption)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            rptTable.SpacingBefore = 10
            rptTable.SpacingAfter = 10
            doc.Add(rptTable)

            ' An 11-column table. Its two heading rows are 3 + 4 + 4 cells and 3 + 8 cells, and
            ' each year then adds exactly 11 cells. If a cell is added or removed anywhere, every
            ' later cell shifts into the wrong column.
            rptTable = New PdfPTable(11)
            Cell = Nothing
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True

            Cell = New PdfPCell(New Phrase(New Chunk("Year", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.VerticalAlignment = Element.ALIGN_MIDDLE
            ' Year, Age and Annual Premium have no bottom border here, and the blank cells below
            ' them have no top border. Together each label appears to fill two heading rows
            ' without using a row span.
            Cell.BorderWidthBottom = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Age", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.VerticalAlignment = Element.ALIGN_MIDDLE
            Cell.BorderWidthBottom = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Annual Premium", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidthBottom = 0
            rptTable.AddCell(Cell)

            ' Two spans of four columns each head the per-rate value columns. The first four value
            ' columns in each data row fall under the first span.
            Cell = New PdfPCell(New Phrase(New Chunk("Assumed rate of return of 6%", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.Colspan = 4
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Assumed rate of return of 8%", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.Colspan = 4
            rptTable.AddCell(Cell)

            ' Three blank cells complete the second heading row under Year, Age and Annual
            ' Premium.
            Cell = New PdfPCell(New Phrase(New Chunk("", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.VerticalAlignment = Element.ALIGN_MIDDLE
            Cell.BorderWidthTop = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.VerticalAlignment = Element.ALIGN_MIDDLE
            Cell.BorderWidthTop = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.VerticalAlignment = Element.ALIGN_MIDDLE
            Cell.BorderWidthTop = 0
            rptTable.AddCell(Cell)

            ' Eight sub-headings, four under each rate span and in the same order, name the value
            ' columns.
            Cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed Additions + Estimated Bonuses", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Estimated surrender value", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Loan Amount", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed Additions + Estimated Bonuses", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Estimated surrender value", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Loan Amount", FContent)))
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)

            ' One table row per policy year. Year i reads InvestmentReturn row i - 1, so a Term of
            ' 20 reads rows 0 to 19. With fewer rows than Term, indexing throws and the catch
            ' shows the error. A Term of zero or less adds no data rows.
            Dim i As Integer
            For i = 1 To Convert.ToInt32(strTerm)
                Cell = New PdfPCell(New Phrase(New Chunk(i.ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                ' Age and premium come from the yearly row, not the summary, so the age advances
                ' year by year as the data supplies it.
                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Age").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                Cell.VerticalAlignment = Element.ALIGN_MIDDLE
                Cell.BorderWidthTop = 0
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("AnnualPremium").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                Cell.VerticalAlignment = Element.ALIGN_MIDDLE
                Cell.BorderWidthTop = 0
                rptTable.AddCell(Cell)

                ' The first four value cells read the fields ending in 6. The next four read the
                ' same fields ending in 10.
                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse6").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Estimated_Death_Benefit6").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("SurrenderValue6").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Estimated_Loan6").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse10").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Estimated_Death_Benefit10").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("SurrenderValue10").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)

                Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(i - 1)("Estimated_Loan10").ToString(), FContent)))
                Cell.HorizontalAlignment = Element.ALIGN_CENTER
                rptTable.AddCell(Cell)
            Next
            rptTable.SpacingBefore = 10
            rptTable.SpacingAfter = 10
            ' The table splits across pages when it is too long. HeaderRows is not set, so the two
            ' heading rows are not repeated on a continuation page.
            doc.Add(rptTable)

            ' A general disclaimer in 7-point italic closes the illustration page.
            para = New Paragraph(New Phrase(New Chunk("Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. The above information must be read in conjunction with the sales brochures and policy documents.", FContent_Inner)))

            para.Alignment = Element.ALIGN_JUSTIFIED
            para.IndentationLeft = 20
            para.IndentationRight = 25
            doc.Add(para)

            ' Starts the customer declaration page.
            doc.NewPage()


            rptTable = New PdfPTable(1)
            Cell = Nothing
            ' Subtracting 200 points gives a narrow box of 595 - (40 + 20 + 200) = 335 points. It
            ' is centred because tables default to centre alignment.
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 200)
            rptTable.LockedWidth = True

            Dim phName As Phrase = New Phrase()
            ' The heading chunk is bold and underlined, and the customer line below it is 8-point
            ' normal text. Both share one shaded cell.
            Dim ch1 As Chunk = New Chunk("OBTERO Evergreen Crorepati Solution" & ControlChars.Lf & ControlChars.Lf, FHeading8)
            phName.Add(ch1)

            '/////////Prepared for Name
            ch1 = New Chunk("Customer declaration for " & CustName, FContent_Inner8)
            phName.Add(ch1)

            Cell = New PdfPCell(phName)
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)


            rptTable.SpacingAfter = 20
            doc.Add(rptTable)

            ' A 7-column summary: seven shaded captions, then seven values in the same order. The
            ' Term field fills both the policy term and the premium payment term, BasePremium sits
            ' under the modal premium caption, and DeathBenefit under sum assured.
            rptTable = New PdfPTable(7)
            Cell = Nothing
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True
            Cell = New PdfPCell(New Phrase(New Chunk("Product name", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk("Policy term", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk("Premium payment term", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk("Premium payment mode", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk("Modal premium", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk("Annual premium", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk("Sum Assured", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("OBTERO Evergreen Save n Protect", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Term").ToString(), FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Term").ToString(), FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString(), FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("BasePremium").ToString(), FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString(), FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            Cell = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            rptTable.AddCell(Cell)
            rptTable.SpacingAfter = 15
            doc.Add(rptTable)

            rptTable = New PdfPTable(3)
            ' Relative widths 15, 15 and 450 share the locked 485 points. That gives about 15.2,
            ' 15.2 and 454.7 points. The two narrow columns hold bullet markers, so a sub-item
            ' that starts in the third column is indented one marker further.
            Dim colWidths As Single() = {15, 15, 450}
            Cell = Nothing
            rptTable.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            rptTable.LockedWidth = True
            ' SetWidths only fixes the proportions between columns. The absolute widths come from
            ' the locked total width set just above.
            rptTable.SetWidths(colWidths)

            ' The first row is a blank marker cell followed by the introduction, which spans the
            ' two remaining columns.
            Cell = New PdfPCell(New Phrase(New Chunk("", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("I understand that:", FContent)))
            Cell.Colspan = 2
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_LEFT
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            ' A top-level bullet is a marker in column one plus text spanning columns two and
            ' three. Every bullet row follows this two-cell pattern.
            Cell = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("This is not a product brochure. I have separately gone through the product brochure of OBTERO Evergreen Save n Protect (UIN: 105N004V02) provided to me and have taken the decision to opt for this solution after having fully understood the risk factors, product terms and conditions as briefly indicated below:", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.Colspan = 2
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            ' A sub-item uses all three columns: a blank cell, an "o" marker, then text in the
            ' wide column. The leading blank is what indents it under the bullet above.
            Cell = New PdfPCell(New Phrase(New Chunk("", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("o", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("OBTERO Evergreen Save n Protect: Guaranteed addition, Vested bonuses, Maturity Additions, Extended Life Cover, Premium discontinuation, Surrender, Policy revival. etc.", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.Colspan = 2
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)


            Cell = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("For the purpose of illustrations, the Company has assumed 6% and 8% as the rates of investment returns. The returns shown in the illustration are not guaranteed and they are not the upper or lower limits of what I might get back, as the value of my policy depends on a number of factors including future investment performance.", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.Colspan = 2
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("The benefit of this solution shall become payable only if I continue to pay premiums for the entire policy term / premium payment term, as the case may be.", FContent)))

            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.Colspan = 2
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("The benefits available under this solution shall be as per product’s policy terms and conditions. " & ControlChars.Lf, FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.Colspan = 2
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_CENTER
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("The premium quoted above is only base premium. The actual premium shall comprise of base premium, extra premium, if any, rider premium, if any service tax and swachh bharat cess (if applicable), as per applicable rates. The tax laws are subject to amendments from time to time. Please refer Benefit illustration for the details of the actual premium amount." & ControlChars.Lf, FContent)))
            Cell.PaddingLeft = 5
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.Colspan = 2
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            ' The confirmation line and the signature block span all three columns. Their trailing
            ' line feeds leave room to sign.
            Cell = New PdfPCell(New Phrase(New Chunk("I " & CustName & " hereby confirm that I have understood the solution features explained to me." & ControlChars.Lf & ControlChars.Lf & ControlChars.Lf, FContent)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 3
            Cell.HorizontalAlignment = Element.ALIGN_LEFT
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Date:..........................", FContent)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 3
            Cell.HorizontalAlignment = Element.ALIGN_LEFT
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk(".................................................", FContent)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 3
            Cell.HorizontalAlignment = Element.ALIGN_RIGHT
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            Cell = New PdfPCell(New Phrase(New Chunk("Customer’s signature", FContent)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 3
            Cell.HorizontalAlignment = Element.ALIGN_RIGHT
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            ' A cell holding seven line feeds is a fixed vertical gap between the signature line
            ' and the legal footer.
            Cell = New PdfPCell(New Phrase(New Chunk(New String(ControlChars.Lf, 7), FContent)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 3
            Cell.HorizontalAlignment = Element.ALIGN_RIGHT
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            ' The legal footer is set in 6-point type and spans the full table width.
            Cell = New PdfPCell(New Phrase(New Chunk("The names of the Company, Product names or fund options do not indicate their quality or future guidance on returns. Funds do not offer guaranteed or assured returns. Investments are subject to market risk © 2012, OBTERO Evergreen Life Insurance Co. Ltd Registered Address: - 100 Example Road, Sample Nagar, Sampletown-000000. Reg No: - 105. Insurance is the subject matter of the solicitation. For more details on the risk factors, term and conditions please read sales brochure carefully before concluding the sale. Advt. No: H/II/632/2012-13", FContent_Inner6)))
            Cell.PaddingLeft = 5
            Cell.Colspan = 3
            Cell.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            Cell.BorderWidth = 0
            rptTable.AddCell(Cell)

            rptTable.SpacingAfter = 15
            doc.Add(rptTable)

            ' Starts the detailed benefit illustration page.
            doc.NewPage()

            ' A five-column header grid with equal widths, each 485 / 5 = 97 points. Each labelled
            ' row is a right-aligned caption spanning two columns, a value, then a one-column
            ' caption and its value, five cells in all.
            Dim tbl As PdfPTable = New PdfPTable(5)
            Dim c1 As PdfPCell = Nothing
            tbl.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            tbl.LockedWidth = True
            ' The first two rows use a blank first cell, so their titles start in the second
            ' column.
            c1 = New PdfPCell(New Phrase(New Chunk("", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_CENTER
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk("Benefit Illustration of OBTERO Evergreen Save n Protect", FContent)))
            c1.Colspan = 4
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_CENTER
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk("Prepared For : " & CustName, FContent)))
            c1.Colspan = 4
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            ' The Guaranteed SA value is the DeathBenefit field, the same figure shown as sum
            ' assured on the declaration page.
            c1 = New PdfPCell(New Phrase(New Chunk("Guaranteed SA : ", FContent)))
            c1.PaddingLeft = 5
            c1.Colspan = 2
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Current Age : ", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1.BorderWidth = 0
            c1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Age").ToString() & " yrs", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Annualised premium (including taxes) :", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.Colspan = 2
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            ' The annualised and instalment rows both read the PremiumInstallmentWithTax field.
            c1 = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("PremiumInstallmentWithTax").ToString(), FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Term :", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Term").ToString() & " yrs", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Installment premium (including taxes) :", FContent)))
            c1.PaddingLeft = 5
            c1.Colspan = 2
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("PremiumInstallmentWithTax").ToString(), FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Total first premium (including taxes)", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk("Rs. " & dsSNP.Tables("PremiumSummary").Rows(0)("TotalFirstPremium").ToString(), FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Premium frequency :", FContent)))
            c1.PaddingLeft = 5
            c1.Colspan = 2
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString(), FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            c1 = New PdfPCell(New Phrase(New Chunk("Gender :", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_RIGHT
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Gender").ToString(), FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_LEFT
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            ' Unlike the other caption cells, the Sales Channel caption keeps its border, so it is
            ' boxed. A blank cell spanning two columns completes the five-column row.
            Dim strSalesChannel As String = dsSNP.Tables("PremiumSummary").Rows(0)("SalesChannel").ToString()
            c1 = New PdfPCell(New Phrase(New Chunk("Sales Channel :", FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_CENTER
            c1.Colspan = 2
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk(strSalesChannel, FContent)))
            c1.PaddingLeft = 5
            c1.HorizontalAlignment = Element.ALIGN_CENTER
            c1.BorderWidth = 0
            tbl.AddCell(c1)
            c1 = New PdfPCell(New Phrase(New Chunk("", FContent)))
            c1.Colspan = 2
            c1.PaddingLeft = 2
            c1.HorizontalAlignment = Element.ALIGN_CENTER
            c1.BorderWidth = 0
            tbl.AddCell(c1)

            tbl.SpacingBefore = 15
            tbl.SpacingAfter = 15
            doc.Add(tbl)

            ' A 20-column table at 595 - (40 + 20 + 20) = 515 points, about 25.75 points per
            ' column, which is why it uses 6-point type. Four shared columns are followed by eight
            ' columns per assumed rate, so each row must contain exactly 4 + 8 + 8 cells.
            Dim tblR As PdfPTable = New PdfPTable(20)
            Dim cell_1 As PdfPCell = Nothing
            tblR.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 20)
            tblR.LockedWidth = True
            ' The first heading row is a blank cell spanning the four shared columns, then two
            ' spans of eight columns, one per rate.
            cell_1 = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cell_1.Colspan = 4
            cell_1.PaddingLeft = 5
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 6%", FContent)))
            cell_1.Colspan = 8
            cell_1.PaddingLeft = 5
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)

            cell_1 = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 8%", FContent)))
            cell_1.Colspan = 8
            cell_1.PaddingLeft = 5
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)

            ' The second heading row starts with the four shared captions, including Accumulated
            ' Guaranteed Additions, then eight captions for the first rate.
            cell_1 = New PdfPCell(New Phrase(New Chunk("Policy Year", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Age", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Annual Premium", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Accumulated" & ControlChars.Lf & " Guaranteed" & ControlChars.Lf & " Additions", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Estimated" & ControlChars.Lf & "Bonuses", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Estimated" & ControlChars.Lf & "Terminal " & ControlChars.Lf & "Bonus", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed" & ControlChars.Lf & "Additions + Estimated" & ControlChars.Lf & "Bonuses", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            ' The 1 and 2 in GSV1 and NGSV2 point to the two numbered footnotes added after this
            ' table.
            cell_1 = New PdfPCell(New Phrase(New Chunk("GSV1", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("NGSV2", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Surrender Value", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Loan Amount", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)


            ' The eight captions for the second rate repeat the first rate's captions in the same
            ' order. That brings the heading row to 12 + 8 = 20 cells.
            cell_1 = New PdfPCell(New Phrase(New Chunk("Estimated" & ControlChars.Lf & "Bonuses", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Estimated" & ControlChars.Lf & "Terminal " & ControlChars.Lf & "Bonus", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed" & ControlChars.Lf & "Additions + Estimated" & ControlChars.Lf & "Bonuses", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Estimated Death Benefit", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("GSV1", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("NGSV2", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Surrender Value", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            cell_1 = New PdfPCell(New Phrase(New Chunk("Loan Amount", FTable6)))
            cell_1.HorizontalAlignment = Element.ALIGN_CENTER
            tblR.AddCell(cell_1)
            Dim j As Integer
            ' Each policy year adds 20 cells. The four shared values come first, including
            ' Accumulated_Guaranteed_Addition, which has no rate suffix. Then come eight fields
            ' ending in 6 and eight ending in 10. As with the earlier table, InvestmentReturn must
            ' have at least Term rows.
            For j = 1 To Convert.ToInt32(strTerm)
                cell_1 = New PdfPCell(New Phrase(New Chunk(j.ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)

                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Age").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("AnnualPremium").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Accumulated_Guaranteed_Addition").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Estimated_Bonuse6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("EstimatedTerminalBonus6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Estimated_Death_Benefit6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Guaranteed_SV6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("NonGuaranteed_SV6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("SurrenderValue6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Estimated_Loan6").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)


                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Estimated_Bonuse10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("EstimatedTerminalBonus10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Estimated_Death_Benefit10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Guaranteed_SV10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("NonGuaranteed_SV10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("SurrenderValue10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
                cell_1 = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("InvestmentReturn").Rows(j - 1)("Estimated_Loan10").ToString(), FTable6)))
                cell_1.HorizontalAlignment = Element.ALIGN_CENTER
                tblR.AddCell(cell_1)
            Next
            ' No spacing is set, so the footnote table below follows directly under the grid.
            doc.Add(tblR)

            Dim tblA As PdfPTable = New PdfPTable(2)
            Dim cellA As PdfPCell = Nothing

            ' The relative widths 20 and 450 split 485 points into about 20.6 and 464.4. The
            ' narrow column holds the bullet markers.
            Dim colWidths1 As Single() = {20, 450}
            tblA.SetWidths(colWidths1)

            tblA.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            tblA.LockedWidth = True

            ' The two numbered footnotes and the blank separator each span both columns, so each
            ' fills a whole row.
            cellA = New PdfPCell(New Phrase(New Chunk("1Guaranteed Surrender Value(at Year end before paying Survival Benefits) includes cash value of bonuses accrued.", FContent)))
            cellA.Colspan = 2
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("2Non Guaranteed Surrender Value(at year end befre paying survival benefit) includes Cash value of bonuses accrued.", FContent)))
            cellA.Colspan = 2
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.Colspan = 2
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_CENTER
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            ' Each bullet row is two cells: a marker, then its text.
            cellA = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("The above illustration is applicable to a non-smoker male/female standard (from medical, life style and occupation point of view) life.", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            'Second bullet
            cellA = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("The main objective of the illustration is that the client is able to appreciate the features of the product and the flow of benefits in different circumstances with some level of quantification.", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            'Third bullet
            cellA = New PdfPCell(New Phrase(New Chunk("•", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Once bonus is declared it is guaranteed.", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            ' The StringBuilder pieces are joined with no separator. Any space needed between them
            ' has to be part of the text of each piece.
            Dim sbA As System.Text.StringBuilder = New System.Text.StringBuilder()
            sbA.Append("The above amounts assume that all premiums are paid when due. Further, the above death and surrender values are illustrated assuming that all the modal/installment premium payable in a policy year are paid")
            sbA.Append("(i.e. the event occurs at the end of the policy year). If death or surrender occur then only some of the modal/ installment premium are paid, then the death or surrender values will only consist of that premium")
            sbA.Append("that has been paid. Accordingly, the death or surrender values at a time other than at the end of the policy year will be lower than those illustrated above.")
            cellA = New PdfPCell(New Phrase(New Chunk(sbA.ToString(), FContent)))
            cellA.Colspan = 2
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            doc.Add(tblA)

            tblA = New PdfPTable(3)
            cellA = Nothing
            ' Relative widths 250, 100 and 100 split 485 points into about 269.4, 107.8 and 107.8.
            ' The wide first column holds captions.
            Dim colWidths2 As Single() = {250, 100, 100}
            tblA.SetWidths(colWidths2)

            tblA.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            tblA.LockedWidth = True

            ' For the age, gender and term rows, a borderless blank first cell leaves only the two
            ' bordered cells on the right visible. That makes a small right-hand box.
            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Age", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Age").ToString() & " Years", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Gender", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Gender").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Term", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Term").ToString() & " Years", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            ' Three borderless cells form an empty spacer row before the cover table.
            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            ' The cover table has a caption row, a product row and a total row. The total repeats
            ' the single product's DeathBenefit and AnnualPremium, because only one product is
            ' listed.
            cellA = New PdfPCell(New Phrase(New Chunk("Type of Cover", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Amount of Cover", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Yearly Premium", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Save n Protect", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Total", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            ' Another spacer row. Its last cell starts the next row and has a border, so it sits
            ' as the empty top-left corner above the scenario captions.
            cellA = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk(" ", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            ' Under these captions, the first value column reads fields ending in Scen2 or 2 and
            ' the second reads fields ending in Scen1 or 1. That matches the pairing used earlier,
            ' of 6% with Scen2 and 8% with Scen1.
            cellA = New PdfPCell(New Phrase(New Chunk("Scenario 1 (@6%)", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Scenario 2 (@8%)", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Guaranteed Sum Assured", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            ' The guaranteed sum assured does not depend on the assumed rate, so both columns show
            ' the same DeathBenefit field.
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Accumulated Guaranteed Addition", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("AccumulatedGuaranteedAdditionScen2").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("AccumulatedGuaranteedAdditionScen1").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Estimated Accumulated Bonus (Not Guaranteed)", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("AccumulatedBonusNoGuaranteedScen2").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("AccumulatedBonusNoGuaranteedScen1").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Estimated Terminal Bonus", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("EstimatedTerminalBonus2").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("EstimatedTerminalBonus1").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Estimated Total Maturity Amount", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("TotalAmountAtVestingScen2").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk("Rs." & dsSNP.Tables("PremiumSummary").Rows(0)("TotalAmountAtVestingScen1").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Yield (excluding tax benefits)", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            ' Both yields are written as they come from the data, with no currency prefix.
            cellA = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Yield2").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)
            cellA = New PdfPCell(New Phrase(New Chunk(dsSNP.Tables("PremiumSummary").Rows(0)("Yield1").ToString(), FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            tblA.SpacingAfter = 20
            tblA.SpacingAfter = 20
            doc.Add(tblA)

            ' Every cell in this last table spans all three columns, so each one becomes a
            ' full-width row and the column widths do not change the layout.
            tblA = New PdfPTable(3)
            cellA = Nothing
            Dim colWidths3 As Single() = {250, 100, 100}
            tblA.SetWidths(colWidths3)

            tblA.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            tblA.LockedWidth = True

            cellA = New PdfPCell(New Phrase(New Chunk("SERVICE TAX AND swachh bharat cess (if applicable) WOULD BE LEVIED AS PER APPLICABLE TAX LAWS.", FContent)))
            cellA.Colspan = 3
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            ' The guaranteed addition rate and the four-year period are fixed text, not values
            ' from the data.
            cellA = New PdfPCell(New Phrase(New Chunk("The above is based on an annual guaranteed addition of @3.5% p.a. on the Sum Assured compounded annually for the first 4 years and annual bonuses from the 5th year onwards. The rates of the annual bonuses are not guaranteed and will depend on the experience of the company in terms of investment return, mortality, expenses, etc.", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.Colspan = 3
            cellA.BorderWidth = 0
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            tblA.AddCell(cellA)

            Dim sbA1 As System.Text.StringBuilder = New System.Text.StringBuilder()
            sbA1.Append("For the purpose of illustrations we have used 6% and 8% as the higher and the lower rates of investment returns respectively, in the calculations. These are in accordance with the guidelines issued by the Life insurance Council and in ")
            sbA1.Append("no way signify our expectations of investment return in the plan. The actual investment return may be higher or lower than the above rates.")

            cellA = New PdfPCell(New Phrase(New Chunk(sbA1.ToString(), FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.Colspan = 3
            cellA.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("The investment returns shown should not be construed to be the range within which investment returns will fall.", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.Colspan = 3
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("* Low premium and high returns.", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.Colspan = 3
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Flexible rider options – design your own policy with riders at a minimal additional charge", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.Colspan = 3
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("$ Accident Benefit Rider- Cover your self against accidental death at very low costs.", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            cellA.Colspan = 3
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Accident & Disability Benefit Rider- cover yourself comprehensively against disability/death due to accidents.", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            cellA.Colspan = 3
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("$ Critical Illness Cover- obtain financial assistance for 9 Critical Illnesses.", FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.BorderWidth = 0
            cellA.Colspan = 3
            tblA.AddCell(cellA)
            Dim sbAa As System.Text.StringBuilder = New System.Text.StringBuilder()
            sbAa.Append("As required by the Life Insurance Council please note ""Some benefits are guaranteed and some benefits are variable with returns based on the future performance of your Insurer carrying on Life Insurance business. If your policy offers")
            sbAa.Append("guaranteed returns then these will be clearly marked ""guaranteed"" in the illustration table on this page. If your policy offers variable returns then the illustrations on this page will show two different rates of assumed future investment")
            sbAa.Append("returns. These assumed rates of return are not guaranteed and they are not the upper or lower limits of what you might get back, as the value of your policy is dependant on a number of factors including future investment performance.")
            cellA = New PdfPCell(New Phrase(New Chunk(sbAa.ToString(), FContent_Inner6)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_JUSTIFIED
            cellA.Colspan = 3
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            ' Cells with empty text take only their padding height. They add small gaps before the
            ' signature and date lines.
            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.Colspan = 3
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Customer Signature: ________________________", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.Colspan = 3
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.Colspan = 3
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)

            cellA = New PdfPCell(New Phrase(New Chunk("Date: _________________", FContent)))
            cellA.PaddingLeft = 5
            cellA.HorizontalAlignment = Element.ALIGN_LEFT
            cellA.Colspan = 3
            cellA.BorderWidth = 0
            tblA.AddCell(cellA)
            tblA.SpacingAfter = 20
            tblA.SpacingAfter = 20
            doc.Add(tblA)
        Catch ex As Exception
            ' The error message is shown to the user, and the returned path is cleared so the
            ' caller can tell that the document was not completed.
            MessageBox.Show(ex.Message, StrProductName)
            pdfPath = ""
        Finally
            ' Closing the Document finishes the PDF and closes the writer's file stream. It runs
            ' on both success and failure, so the file handle is released either way.
            doc.Close()
        End Try
        ' A failure inside the Try is shown and an empty path is returned, so the caller opens
        ' no incomplete PDF. Failures before the Try, such as missing data or a locked old file,
        ' reach the caller as exceptions.
        Return pdfPath
    End Function

#End Region

End Class
