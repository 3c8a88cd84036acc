Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Public Class GSIPLakhpati
    Inherits Product

    ''' <summary>
    ''' Builds the illustration from three tables of dsEBI: row 0 of "EBIResponse" (Gender,
    ''' FirstName, LastName), row 0 of "PremiumSummary", and every row of "InvestmentReturn".
    ''' Throughout the method, columns ending in "6" feed the 6% figures and columns ending in
    ''' "10" feed the figures labelled 8%. Numeric columns are read through ToString and then
    ''' Convert.ToInt64 or Convert.ToInt32, so each must hold a whole number as text. An empty
    ''' value (which is what DBNull gives), a decimal point or a thousands separator raises
    ''' FormatException. The returned path is the same whether or not the build finished,
    ''' because exceptions inside the Try are caught and not rethrown.
    ''' </summary>
    Public Function CreatePDFLakhapati(ByVal dsEBI As DataSet) As String
        ' salutation first holds only the title picked from gender, and is then extended with the
        ' full name. pan and father are set from a separate comparison on Gender1, not on the
        ' gender text read from the table.
        Dim pan, father, salutation As String
        Dim Gender1 As String
        Dim f As Double
        Dim g As Double
        Dim h As Double
        Dim i As Double
        Dim j As Double
        Dim k As Double
        Dim l As Double
        Dim m As Double

        ' The picture folder and the output folder are both built from this one base directory.
        ' Moving the executable therefore changes where pictures are read from and where the PDF
        ' is written.
        Dim ImagePath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' Read before the Try, so a missing "EBIResponse" table or an empty one throws
        ' straight to the caller, and no file is created.
        Dim gender = dsEBI.Tables("EBIResponse").Rows(0).Item("Gender").ToString()

        ' Images and PDFs are folders expected under the application folder. Windows path
        ' handling accepts the forward slashes used here.
        Dim img As String = ImagePath + "/Images/"

        ' A4 is 595 by 842 points. The margins are left 40, right 20, top 42 and bottom 35,
        ' which leaves the 535-point text width that later tables are sized against.
        Dim doc1 As New Document(PageSize.A4, 40, 20, 42, 35)

        ' FontFactory resolves "Verdana" only if that font has been registered with it. Otherwise
        ' it returns a font of undefined family, which iTextSharp renders in Helvetica at the
        ' requested size and style, so layout widths depend on what is registered.
        Dim font2 As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.NORMAL)
        ' Despite the name, font2I is bold, not italic. It is used for the customer name in
        ' running text, the cover's "Presentation for" line and the label cells of the benefit
        ' table.
        Dim font2I As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD)

        ' Style flags are bit values that combine by addition: BOLD is 1, ITALIC 2 and UNDERLINE
        ' 4, so BOLD + ITALIC gives style 3.
        Dim font2IU As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD + iTextSharp.text.Font.ITALIC)
        Dim fontHeading As Font = FontFactory.GetFont("Verdana", 14, iTextSharp.text.Font.BOLD)
        ' BOLD + UNDERLINE gives style 1 + 4 = 5. The same sum is used for font2BU and font7BU
        ' below.
        Dim fontHeadingU As Font = FontFactory.GetFont("Verdana", 14, iTextSharp.text.Font.BOLD + iTextSharp.text.Font.UNDERLINE)
        Dim fontDisclaimer As Font = FontFactory.GetFont("Verdana", 12, iTextSharp.text.Font.UNDERLINE)
        Dim font2BU As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD + iTextSharp.text.Font.UNDERLINE)
        ' font7BU is the 7-point bold underlined face used for the paragraph that points the
        ' reader to the terms and conditions on page 2.
        Dim font7BU As Font = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.BOLD + iTextSharp.text.Font.UNDERLINE)
        Dim colorFontHeading As Font = FontFactory.GetFont("Verdana", 15, iTextSharp.text.Font.BOLD, New BaseColor(0, 0, 100))
        Dim font2Italic1 As Font = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.NORMAL, New BaseColor(0, 0, 0))
        Dim font9B As Font = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.BOLD)
        ' font02 is the 6-point face used for every figure drawn over the page 2 picture and for
        ' every data cell of both year-by-year tables. A larger size here widens the text and may
        ' wrap the narrow columns.
        Dim font02 As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        Dim font03 As Font = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.NORMAL)
        ' font04 (8-point bold) is used for the heading cells of the small summary tables and the
        ' page 3 heading box.
        Dim font04 As Font = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD)
        ' font3 (6-point bold) is used for header cells: the page 3 year table, the declaration
        ' table and the detailed illustration table.
        Dim font3 As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.BOLD)
        Dim font01 As Font = FontFactory.GetFont("Verdana", 11, iTextSharp.text.Font.BOLD)
        Dim font011 As Font = FontFactory.GetFont("Verdana", 11, iTextSharp.text.Font.BOLD)
        Dim font33 As Font = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.BOLD, New BaseColor(95, 148, 245))

        Dim font007 As Font = FontFactory.GetFont("Verdana", 6.5, iTextSharp.text.Font.BOLD, New BaseColor(0, 0, 255))


        Dim font3BI As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD)
        Dim font2CImp As Font = FontFactory.GetFont("Verdana", 9, New BaseColor(200, 0, 0))
        ' Despite the trailing U, font04U is plain 8-point with no underline. It carries most
        ' table values, the picture captions and the whole declaration text.
        Dim font04U As Font = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.NORMAL)
        ' font08 is 6-point plain. It is used only for the raised footnote marker "1" inside the
        ' maturity-benefit caption.
        Dim font08 As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        ' font08U is 8-point bold with no underline. It sets the asterisk note at the foot of page
        ' 1 and an empty spacing paragraph on page 4.
        Dim font08U As Font = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD)

        ' font4 (6-point plain) sets the date and signature line on the declaration page. The
        ' padding spaces on that line are measured in this font.
        Dim font4 As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        ' font6 (7-point italic) is used for the page 2 footnotes, the registration notice and the
        ' note under the page 3 table.
        Dim font6 As Font = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.ITALIC)
        Dim font08BW As Font = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD, BaseColor.White)
        Dim font4BW As Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.BOLD, BaseColor.White)
        f = 0
        g = 0

        h = 0
        k = 0
        l = 0
        m = 0
        i = 0
        j = 0

        ' The current time is part of the name, so separate runs get separate files.
        ' FileMode.Create below overwrites any file that already has the same name.
        Dim fileName As String = ImagePath + "/PDFs/Lakhpati" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".pdf"
        ' Pages are built strictly in order: cover, goal summary with picture, premium and
        ' illustration tables, declaration, then product summary and disclaimers. Each NewPage
        ' call closes the current page before the next section is added.
        Try
            ' Compared case-sensitively with "Male". Any other value, including an empty one,
            ' yields "Ms. ".
            If gender = "Male" Then
                ' The title is fixed here and then extended with the name, so every later use of
                ' salutation carries both.
                salutation = "Mr. "
            Else : salutation = "Ms. "
            End If
            If (Gender1 = "Male") Then
                pan = "his"
                father = "him"
            Else
                pan = "her"
                father = "her"
            End If

            ' From here on, salutation holds the title plus the full name. It is reused in the
            ' cover heading, the declaration text and the product summary.
            salutation = salutation + dsEBI.Tables("EBIResponse").Rows(0).Item("FirstName").ToString() + " " + dsEBI.Tables("EBIResponse").Rows(0).Item("LastName").ToString()

            ' The writer has to be attached before Open so that everything added afterwards
            ' reaches the file. The FileStream passes to the writer and is closed when doc1 is
            ' closed.
            Dim writer As PdfWriter = PdfWriter.GetInstance(doc1, New FileStream(fileName, FileMode.Create))

            ' Assigned before Open so the handlers are in place from the first page.
            Dim event1 As New itsEvents
            writer.PageEvent = event1
            Dim currentPageNumber As Integer = writer.CurrentPageNumber
            Dim PageNumber As Integer = writer.PageNumber
            ' Content can only be added after Open, and every Add below depends on it.
            doc1.Open()
            Dim color3 As New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.NORMAL, New BaseColor(163, 21, 21))
            Dim color4 As New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.NORMAL, New BaseColor(43, 145, 175))
            Dim font12 As New Font(iTextSharp.text.Font.HELVETICA, 9)
            Dim FontRotation As Font = FontFactory.GetFont("georgia", 10)
            Dim font5 As Font = FontFactory.GetFont("verdana", 10, iTextSharp.text.Font.UNDERLINE)
            ' para2 is a scratch variable reused for many free-standing blocks. Each assignment
            ' creates a new Paragraph, so later changes to the variable do not alter a paragraph
            ' that has already been added.
            Dim para2 As Paragraph = New Paragraph

            ' A paragraph of one line feed adds one blank line of vertical space. Assigning a new
            ' paragraph later replaces what the variable refers to, not what was already added.
            Dim para As Paragraph = New Paragraph(Environment.NewLine)

            ' The picture must exist under Images. A missing file raises an exception that is
            ' caught below, and the rest of the document is not built.
            Dim logog As Image = Image.GetInstance((img + "LakhapatiSolution.jpg"))
            ' Scales while keeping the aspect ratio, so neither side exceeds 470 points. That
            ' matches the locked width of the benefit table further down.
            logog.ScaleToFit(470, 470)
            ' Spacing before and after applies here because this picture is added in the text
            ' flow, unlike the absolutely positioned picture on page 2.
            logog.SpacingBefore = 30
            logog.SpacingAfter = 10
            ' Centring is applied within the 535-point text width. After scaling, the picture is
            ' at most 470 points wide, so at least 65 points remain for the margins on each side
            ' of the centred image combined.
            logog.Alignment = Element.ALIGN_CENTER
            ' Adding the picture places it on page 1 at the current position. The headline box
            ' that follows is laid out below it.
            doc1.Add(logog)
            Dim cellNew As PdfPCell

            Dim notab As PdfPTable = New PdfPTable(1)

            cellNew = New PdfPCell

            ' A line-feed paragraph in the 10-point font adds one blank line. This pattern
            ' separates blocks throughout the method.
            para2 = New Paragraph(vbLf, font2)
            doc1.Add(para2)
            ' One phrase carries two chunks in different fonts, so a single table cell can hold
            ' both the underlined heading and the name line.
            Dim phAdd1 As New Phrase

            ' The trailing vbLf puts the "Presentation for" line under the heading inside the
            ' same boxed cell. The rise lifts the heading text by 3.5 points.
            phAdd1.Add(New Chunk("OBTERO Prudential Lakhpati Solution* " + vbLf, fontHeading).SetUnderline(1, 0).SetTextRise(3.5))
            phAdd1.Add(New Chunk("Presentation for " + salutation, font2I))
            ' A fresh one-column table replaces the one created earlier. With no TotalWidth it
            ' takes the default 80% of the 535-point text width, about 428 points, and is centred.
            notab = New PdfPTable(1)
            cellNew = New PdfPCell
            With cellNew
                ' Rectangle.BOX draws all four sides. Together with the light grey background,
                ' padding 4 and centring, this styling is repeated for the heading boxes on pages
                ' 2, 3 and 4.
                .Border = Rectangle.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .VerticalAlignment = PdfPCell.ALIGN_TOP
                .BackgroundColor = BaseColor.LightGray
                .Phrase = phAdd1
            End With
            notab.AddCell(cellNew)
            ' The boxed heading is added as a table so that it gets a border and a background,
            ' which a plain paragraph would not.
            doc1.Add(notab)


            Dim Intro As Paragraph = New Paragraph
            ' The greeting starts with the salutation in the bold face, and the running text that
            ' follows is in the plain face, so the name stands out at the start of the paragraph.
            Dim Intro1 As Chunk = New Chunk(salutation, font2I)
            Intro.Add(Intro1)
            Dim Intro2 As Chunk = New Chunk(", haven’t you ever wondered that if you had a few lakh of rupees, it would be so much easier to achieve your goals. Your goals might be different at different times in your life - a new car, a spacious house, a dream vacation, the best of education or your child’s marriage and so on. In order to realize such goals, you need a good financial plan.  ", font2)

            Intro.Add(Intro2)

            ' SetAlignment takes an alignment name as text. "Justify", "Center" and "Left" are
            ' the names used in this method.
            Intro.SetAlignment("Justify")
            ' Indenting 20 points on each side narrows the paragraph from 535 to 535 − 20 − 20 =
            ' 495 points.
            Intro.IndentationLeft = 20
            Intro.IndentationRight = 20
            Intro.SpacingAfter = 5
            para2.SpacingBefore = 5
            doc1.Add(Intro)

            Dim Intro_1 As Paragraph = New Paragraph
            ' Each doubled quotation mark inside a VB string literal prints as a single quote
            ' mark, so the solution name appears in quotes.
            Dim Intro5 As Chunk = New Chunk("""OBTERO Prudential Lakhpati Solution"" ", font2I)

            Intro_1.Add(Intro5)
            Dim Intro6 As Chunk = New Chunk(" can help you to become a Lakhpati and achieve your goals. OBTERO Prudential Lakhpati Solution offers the following benefits: ", font2)
            Intro_1.Add(Intro6)
            Intro_1.SetAlignment("Justify")
            Intro_1.IndentationLeft = 20
            Intro_1.IndentationRight = 20
            ' The 10 points after this paragraph are the only space between the introduction and
            ' the benefit table, which has no spacing of its own.
            Intro_1.SpacingAfter = 10
            doc1.Add(Intro_1)

            ' Declared without a type, so notabW is Object and the calls on it are late-bound,
            ' which compiles only with Option Strict Off. The same holds for table5, tableDisC
            ' and table6.
            Dim notabW
            ' A single cell-event instance is shared by every cell of this table.
            Dim styleTabW As New RoundRectangle


            ' Three columns: label, narrow gap, text. Cells fill rows from left to right, and
            ' a row left with fewer cells than columns is not drawn, so each label needs both
            ' its gap cell and its text cell.
            notabW = New PdfPTable(3)
            ' TotalWidth takes effect only because LockedWidth is set. Without it, the table
            ' would use its width percentage instead.
            notabW.TotalWidth = 470
            notabW.LockedWidth = True
            ' The relative widths 65:5:380 sum to 450 and are spread over the locked 470
            ' points: about 67.9 for the label, 5.2 for the gap and 396.9 for the text.
            Dim widthsW As Integer() = New Integer(2) {65, 5, 380}
            ' SetWidths needs exactly as many entries as the table has columns, three here. A
            ' wrong count raises DocumentException, which the outer Catch swallows, ending the
            ' build at this point.
            notabW.SetWidths(widthsW)
            cellNew = New PdfPCell
            With cellNew
                ' The shared cell event is set on each label, gap and text cell, so it is called
                ' for every one of them when the table is drawn.
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' This vertical alignment is set only on the label cells. The text cells keep the
                ' default vertical alignment.
                .VerticalAlignment = PdfPCell.ALIGN_JUSTIFIED
                ' Brighter returns a new, lighter colour derived from yellow. The BaseColor.Yellow
                ' constant itself is not changed.
                .BackgroundColor = BaseColor.Yellow.Brighter()

                .Phrase = New Phrase(" Savings ", font2I)

            End With
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                ' The gap cell has no border and empty text, but it still fills the middle column
                ' so that the row is complete.
                .Border = PdfPCell.NO_BORDER
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("")

            End With
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                ' Justified text spreads each full line to the cell width. The last line of a
                ' paragraph stays left-aligned.
                .HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
                .Phrase = New Phrase("Decide how many lakhs you need for your goal and invest for a limited period ", font2)

            End With
            notabW.AddCell(cellNew)

            ' A blank row spanning all three columns separates each label/text pair while
            ' keeping the row complete.
            cellNew = New PdfPCell
            cellNew.Colspan = 3
            cellNew.Border = PdfPCell.NO_BORDER

            cellNew.Phrase = New Phrase(vbLf)
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.Yellow.Brighter()
                ' Only the Returns label and its text set a dark grey border colour. The other
                ' boxed cells keep the default border colour.
                .BorderColor = BaseColor.DarkGray
                .Phrase = New Phrase(" Returns ", font2I)

            End With
            notabW.AddCell(cellNew)
            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.NO_BORDER
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase("")

            End With
            notabW.AddCell(cellNew)


            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4

                .HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
                .BorderColor = BaseColor.DarkGray
                .Phrase = New Phrase("Enjoy returns through Guaranteed Maturity Benefit, Regular Additions ", font2)
                ' Smaller and raised 2.5 points, so the condition note reads like a
                ' superscript after "Regular Additions".
                .Phrase.Add(New Chunk(" (Conditions Apply*)", font04U).SetTextRise(2.5))
                .Phrase.Add(New Chunk(" and Maturity Addition ", font2))

            End With
            ' Adding this cell completes the second label/text row, so the table now has three
            ' rows: two content rows and one blank separator.
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            cellNew.Colspan = 3
            cellNew.Border = PdfPCell.NO_BORDER
            cellNew.Phrase = New Phrase(vbLf)
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .VerticalAlignment = PdfPCell.ALIGN_JUSTIFIED
                .BackgroundColor = BaseColor.Yellow.Brighter()
                .Phrase = New Phrase(" Protection ", font2I)

            End With
            notabW.AddCell(cellNew)
            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.NO_BORDER
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase("")

            End With
            notabW.AddCell(cellNew)


            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
                .Phrase = New Phrase("Get life cover to secure the future of your family in case of any eventuality ", font2)

            End With
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            cellNew.Colspan = 3
            cellNew.Border = PdfPCell.NO_BORDER
            cellNew.Phrase = New Phrase(vbLf)
            notabW.AddCell(cellNew)

            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .VerticalAlignment = PdfPCell.ALIGN_JUSTIFIED
                .BackgroundColor = BaseColor.Yellow.Brighter()
                .Phrase = New Phrase(" Liquidity ", font2I)

            End With
            notabW.AddCell(cellNew)
            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.NO_BORDER
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase("")

            End With
            notabW.AddCell(cellNew)


            cellNew = New PdfPCell
            With cellNew
                .CellEvent = styleTabW
                .Border = PdfPCell.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
                .Phrase = New Phrase("Avail a loan on your policy in case of an emergency ", font2)

            End With
            notabW.AddCell(cellNew)

            ' The table is laid out when added. Four label rows and three blank separator rows
            ' make seven rows in total, and any cell added to notabW after this point would not
            ' appear.
            doc1.Add(notabW)


            ' Explains the asterisk after the solution name in the cover heading and in the
            ' "Conditions Apply*" note.
            para2 = New Paragraph("* This solution is designed using OBTERO Pru Guaranteed Savings Insurance Plan (non linked insurance plan). Maturity benefit of this plan consists of Sum Assured (SA), guaranteed Regular Additions (RA) and Maturity Addition (MA). The Regular Additions and Maturity Addition payable at maturity of the policy are dependent on a number of factors, including future investment performance.This product is also available without this solution.", font08U)
            ' This footnote is centred. The introduction paragraphs above are justified.
            para2.SetAlignment("Center")
            ' Indenting 10 points on each side gives this note 535 − 20 = 515 points of width,
            ' wider than the 495 points of the introduction.
            para2.IndentationLeft = 10
            para2.IndentationRight = 10
            para2.SpacingAfter = 15
            ' The 15 points after this note are the last content on page 1 before NewPage.
            doc1.Add(para2)

            ' Page 2 holds the goal summary and the picture with figures drawn over it.
            doc1.NewPage()

            ' notab2 and cell11 start page 2. cell11 is later reassigned for cells of several
            ' other tables.
            Dim notab2 As PdfPTable = New PdfPTable(1)
            Dim cell11 As PdfPCell = New PdfPCell


            Dim para3 As Paragraph = New Paragraph(vbLf, font2)
            doc1.Add(para3)
            Dim phAdd2_1 As New Phrase

            ' Format with "##,##0" groups digits in threes using the current culture's
            ' separator, so 1500000 becomes "1,500,000". Zero prints as "0".
            phAdd2_1.Add(New Chunk(" You want to build a corpus of Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("MaturityAmount").ToString()), "##,##0") + " lakhs in " + dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString() + " years.", font2I))
            phAdd2_1.Add(New Chunk(" Let’s see how this solution may help you!", font2))

            With cell11
                .Border = Rectangle.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .VerticalAlignment = PdfPCell.ALIGN_TOP
                .BackgroundColor = BaseColor.LightGray
                .Phrase = phAdd2_1
            End With
            ' The single cell forms the only row of the one-column heading table, which takes the
            ' default width.
            notab2.AddCell(cell11)
            doc1.Add(notab2)

            ' PremiumPaymentTerm is concatenated as stored, so any text prints here. The age
            ' labels on the picture need it as integer text.
            Dim para4 As Paragraph = New Paragraph("You will purchase an OBTERO Pru Guaranteed Savings Insurance Plan. You will pay premiums for " + dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString() + " years.", font2)

            para4.SetAlignment("Justify")
            para4.IndentationLeft = 20
            para4.IndentationRight = 20
            doc1.Add(para4)
            ' Two 50:50 columns over a locked 400 points give 200 points each.
            Dim table2 As PdfPTable = New PdfPTable(2)
            table2.TotalWidth = 400
            table2.LockedWidth = True
            Dim widths2 As Integer() = New Integer(1) {50, 50}
            table2.SetWidths(widths2)


            ' A blank line separates the premium sentence from the two-column table.
            para4 = New Paragraph(vbLf, font2)
            doc1.Add(para4)

            ' The first two cells form the header row: benefit on the left, investment on the
            ' right.
            cell11 = New PdfPCell(New Phrase(New Chunk("You may get", font04)))
            cell11.Border = PdfPCell.BOX
            cell11.BackgroundColor = BaseColor.LightGray
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            ' AddCell fills the next free column. With two columns, the header row is complete
            ' after the second cell.
            table2.AddCell(cell11)
            cell11 = New PdfPCell(New Phrase(New Chunk("What you invest", font04)))
            cell11.Border = PdfPCell.BOX
            cell11.BackgroundColor = BaseColor.LightGray
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table2.AddCell(cell11)

            ' Uses the suffix-10 column. The same value is labelled "@ 8% ARR" on the picture
            ' and placed against 8% in the table on the next page.
            cell11 = New PdfPCell(New Phrase(New Chunk("Rs " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity10").ToString()), "##,##0") + " at maturity after " + dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString() + " years", font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER

            table2.AddCell(cell11)

            ' AnnualPremium is converted and grouped here. The summary tables on page 5 print the
            ' same column without grouping.
            cell11 = New PdfPCell(New Phrase(New Chunk("Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString()), "##,##0") + " p.a. for " + dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString() + " years", font04U)))

            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 2
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table2.AddCell(cell11)
            doc1.Add(table2)

            ' The AnnualPremium text is multiplied by 10 through a late-bound conversion to a
            ' number, and Convert.ToInt64 then rounds the result to a whole number. A premium
            ' of "50000" gives a life-cover figure of "500,000".
            Dim para6 As Paragraph = New Paragraph("Also during these " + dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString() + " years, you life cover will be higher of Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString() * 10), "##,##0") + " or sum of all premiums paid till date compounded at the rate of 5% per annum. This will help you to secure the future of your family in case of any eventuality. ", font2)

            ' Justified and indented by 20 points on each side, matching the premium sentence
            ' above.
            para6.SetAlignment("Justify")
            para6.IndentationLeft = 20
            para6.IndentationRight = 20
            ' The life-cover paragraph is the last flowing text before the picture and its
            ' overlays are placed.
            doc1.Add(para6)

            ' Absolute page coordinates in points, measured from the bottom-left corner. The
            ' picture and every label drawn over it below are positioned from these two
            ' values, so changing them moves the whole group together.
            Dim imgPosition As Single = 80 ' the absolute position of the image 
            Dim imgHeight As Single = 520
            Dim cb As PdfContentByte
            ' writer.DirectContent is the layer drawn above the page's flowing content, so
            ' anything placed through it appears on top of the text and images added with
            ' doc1.Add.
            cb = writer.DirectContent 'get PDFContentByte from PDFWriter
            Dim columnText As New ColumnText(cb)

            ' Like the cover picture, this file must exist under Images. A missing file raises an
            ' exception that the outer Catch takes, and nothing after this point is added.
            Dim LakhpatiPic As Image = Image.GetInstance(img + "GSIPTerm.JPG")
            ' ScaleToFit keeps the aspect ratio and fits within 450 by 350 points. The overlay
            ' offsets below assume the picture at this scaled size.
            LakhpatiPic.ScaleToFit(450, 350)
            LakhpatiPic.SpacingBefore = 10
            LakhpatiPic.SpacingAfter = 10
            LakhpatiPic.Alignment = Element.ALIGN_CENTER
            ' With an absolute position, the image is drawn at (80, 520) and does not take
            ' space in the text flow. Only the blank paragraphs and spacing added afterwards
            ' move the flowing text down.
            LakhpatiPic.SetAbsolutePosition(imgPosition, imgHeight)
            ' Adding the picture draws it at the absolute position on the current page, which is
            ' page 2.
            doc1.Add(LakhpatiPic)

            Dim para7 As Paragraph = New Paragraph(vbLf + vbLf + vbLf, font2)
            doc1.Add(para7)

            ' The same direct-content layer as cb is used again, so the captions are drawn over
            ' the picture rather than in the text flow.
            Dim directContent As PdfContentByte = writer.DirectContent
            Dim column As ColumnText = New ColumnText(directContent)
            ' A new ColumnText is created for each caption because one Go consumes the column's
            ' text. Reusing a column would not draw new text.
            column = New ColumnText(directContent)
            ' SetSimpleColumn takes two corners and orders them itself, so this column spans x
            ' 110 to 530 and y 36 to 620. Text starts just under the top edge, imgHeight + 100
            ' = 620, with 8 points of leading.
            column.SetSimpleColumn(New Phrase(New Chunk(("Pay premium of Rs." + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString()), "##,##0") + " p.a."), font04U)), (imgPosition + 30), (imgHeight + 100), 530, 36, 8, Element.ALIGN_TOP)
            ' Go draws on whichever page is current, so every overlay has to be written before
            ' the next NewPage.
            column.Go()

            column = New ColumnText(directContent)
            ' The column starts at x = 80 + 55 = 135 with its top at 520 + 90 = 610, which puts it
            ' 10 points below and 25 points to the right of the premium caption.
            column.SetSimpleColumn(New Phrase(New Chunk(("for " + dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString() + " years"), font04U)), (imgPosition + 55), (imgHeight + 90), 530, 36, 8, Element.ALIGN_TOP)
            ' Go writes the caption immediately to the current page, before the next caption is
            ' set.
            column.Go()
            column = New ColumnText(directContent)
            ' At x = 80 + 340 = 420. The 8% figure tops out at y 630 and the 6% figure 10
            ' points lower, at 620.
            column.SetSimpleColumn(New Phrase(New Chunk("Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity10").ToString()), "##,##0") + " @ 8% ARR* ", font02)), (imgPosition + 340), (imgHeight + 110), 530, 36, 8, Element.ALIGN_TOP)
            column.Go()


            column = New ColumnText(directContent)
            column.SetSimpleColumn(New Phrase(New Chunk("Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity6").ToString()), "##,##0") + " @ 6% ARR* ", font02)), (imgPosition + 340), (imgHeight + 100), 530, 36, 8, Element.ALIGN_TOP)
            column.Go()
            column = New ColumnText(directContent)
            ' Three age labels sit along y = 555: entry age at x 90, age at the end of premium
            ' payment at x 250, and age at maturity at x 443. With Age 30, PremiumPaymentTerm
            ' 10 and Term 15, they read 30, 40 and 45 years. Age and both terms must be
            ' integer text for Convert.ToInt32.
            column.SetSimpleColumn(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("Age").ToString() + " years", font02)), (imgPosition + 10), (imgHeight + 35), 530, 36, 8, Element.ALIGN_TOP)
            ' Age is concatenated as stored for this first label. The two labels that follow
            ' convert Age to an integer so that they can add the terms.
            column.Go()

            column = New ColumnText(directContent)
            ' The sum is computed before CStr turns it into text. With Age 30 and
            ' PremiumPaymentTerm 10, the label reads "40 years".
            column.SetSimpleColumn(New Phrase(New Chunk(CStr(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("Age").ToString()) + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString())) + " years", font02)), (imgPosition + 170), (imgHeight + 35), 530, 36, 8, Element.ALIGN_TOP)

            column.Go()

            column = New ColumnText(directContent)

            ' The caption is built from three chunks so that the footnote marker can take its own
            ' smaller font and rise while the words around it stay in the caption font.
            Dim phrase1 As iTextSharp.text.Phrase = New Phrase()
            Dim chunk1 As iTextSharp.text.Chunk
            chunk1 = New Chunk("Maturity benefit", font04U)
            phrase1.Add(chunk1)
            ' The raised "1" refers to the footnote that begins "1 If your policy offers
            ' guaranteed returns".
            chunk1 = New Chunk("1", font08).SetTextRise(2)
            phrase1.Add(chunk1)
            chunk1 = New Chunk(" to be", font04U)
            phrase1.Add(chunk1)

            ' Placed at x 320, y 557. The "paid after" line below it sits 10 points lower and
            ' 4 points further right.
            column.SetSimpleColumn(phrase1, (imgPosition + 240), (imgHeight + 37), 530, 36, 8, Element.ALIGN_TOP)
            column.Go()


            column = New ColumnText(directContent)
            ' The column starts at x = 80 + 244 = 324 with its top at 520 + 27 = 547.
            column.SetSimpleColumn(New Phrase(New Chunk(("paid after " + dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString() + " years"), font04U)), (imgPosition + 244), (imgHeight + 27), 530, 36, 8, Element.ALIGN_TOP)
            column.Go()


            column = New ColumnText(directContent)
            ' x = 80 + 363 = 443. With Age 30 and Term 15, it reads "45 years".
            column.SetSimpleColumn(New Phrase(New Chunk(CStr(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("Age").ToString()) + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString())) + " years", font02)), (imgPosition + 363), (imgHeight + 35), 530, 36, 8, Element.ALIGN_TOP)
            column.Go()


            ' Empty paragraph used only for its 100 points of spacing, which moves the
            ' footnotes that follow further down the page.
            para2 = New Paragraph("", font6)
            para2.SetAlignment("Justify")
            para2.SpacingAfter = 100
            para2.IndentationLeft = 20
            para2.IndentationRight = 20
            doc1.Add(para2)

            ' The asterisk note explains the "ARR*" captions drawn over the picture.
            para2 = New Paragraph("*ARR stands for assumed rate of return.  ", font6)
            para2.SetAlignment("Justify")
            para2.IndentationLeft = 20
            para2.IndentationRight = 20
            doc1.Add(para2)


            ' This second asterisk note qualifies the guaranteed benefits mentioned on page 1.
            para2 = New Paragraph("* Guaranteed benefits are available only if all premiums are paid for the entire Premium Payment Term and the policy is in-force as on the date of maturity.  ", font6)
            para2.SetAlignment("Justify")
            para2.IndentationLeft = 20
            para2.IndentationRight = 20
            doc1.Add(para2)

            ' The doubled quotes around guaranteed print as single quote marks. The "1" at the
            ' start matches the raised marker in the maturity-benefit caption.
            para2 = New Paragraph("1 If your policy offers guaranteed returns, then these will be clearly marked ""guaranteed""" + " in the Benefit Illustration. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns. The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.  ", font6)
            para2.SetAlignment("Justify")
            ' The 10 points after this footnote separate it from the bold reading instruction that
            ' follows.
            para2.SpacingAfter = 10
            para2.IndentationLeft = 20
            para2.IndentationRight = 20
            doc1.Add(para2)

            ' The doubled quotes around both section names print as single quote marks.
            para2 = New Paragraph("To know the details of this solution, please go through the ""Terms and conditions"" mentioned in the ""Customer Declaration"" section and the benefit illustrations of individual products as provided to you. ", font7BU)

            para2.SetAlignment("Justify")
            ' The 150 points after this paragraph push the registration notice further down
            ' the page.
            para2.SpacingAfter = 150
            para2.IndentationLeft = 20
            para2.IndentationRight = 20
            doc1.Add(para2)
            para2 = New Paragraph("The names of the Company, Products, Solutions do not indicate their quality or future guidance on returns. © 2012, OBTERO Prudential Life Insurance Co. Ltd Registered Address: - 10 Sample Road, Example Park, Sample City-400000. Reg No: - 105. Insurance is the subject matter of the solicitation. For more details on the risk factors, term and conditions please read sales brochure carefully before concluding the sale. UIN: OBTERO Pru Guaranteed Savings Insurance Plan (UIN: 105N114V02) . Advt. no. H/II/1007/2012-13 ", font6)
            ' Justified and indented like the other page 2 footnotes. This notice is the last
            ' content on page 2.
            para2.SetAlignment("Justify")
            para2.SpacingAfter = 10
            para2.IndentationLeft = 20
            para2.IndentationRight = 20
            doc1.Add(para2)

            ' Page 3 holds the premiums, the maturity benefits and the year-by-year table.
            doc1.NewPage()
            Dim qoutation As PdfPTable
            Dim cell22 As PdfPCell

            ' A one-column table is used only to draw the boxed page 3 heading.
            qoutation = New PdfPTable(1)
            cell22 = New PdfPCell
            para2 = New Paragraph
            ' A locked width of 300 points makes this heading box narrower than the default-width
            ' boxes on the earlier pages.
            qoutation.TotalWidth = 300
            qoutation.LockedWidth = True
            ' One column whose relative width equals the locked total, so the heading box is
            ' exactly 300 points wide. A PdfPTable is centred by default.
            Dim width2 As Integer() = New Integer(0) {300}
            qoutation.SetWidths(width2)


            ' A blank line comes before the page 3 heading box.
            para2 = New Paragraph(vbLf, font2)
            doc1.Add(para2)

            Dim phAdd21 As New Phrase

            ' The page 3 heading uses the 8-point bold face, smaller than the 14-point headings on
            ' pages 1 and 4.
            phAdd21.Add(New Chunk("Solution benefit illustration ", font04))
            With cell22
                .Border = Rectangle.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .VerticalAlignment = PdfPCell.ALIGN_TOP
                .BackgroundColor = BaseColor.LightGray
                .Phrase = phAdd21
            End With
            ' The single heading cell forms the only row of the box.
            qoutation.AddCell(cell22)
            doc1.Add(qoutation)


            Dim tableGendt As PdfPTable = New PdfPTable(3)
            ' TotalWidth takes effect only because LockedWidth is set on the next line.
            tableGendt.TotalWidth = 460
            tableGendt.LockedWidth = True
            ' 40:50:50 over 460 points gives about 131.4, 164.3 and 164.3. The heading spans
            ' all three columns, and the next row is one cell plus a two-column cell, which
            ' again fills three.
            Dim widthsGendt As Integer() = New Integer(2) {40, 50, 50}
            tableGendt.SetWidths(widthsGendt)


            ' The earlier para variable is reassigned to a new blank-line paragraph before the
            ' premiums table.
            para = New Paragraph(vbLf, font2)
            doc1.Add(para)

            cell11 = New PdfPCell(New Phrase(New Chunk("Premiums payable", font04)))
            cell11.Border = PdfPCell.BOX
            ' Colspan 3 lets the heading fill the whole first row by itself.
            cell11.Colspan = 3
            cell11.BackgroundColor = BaseColor.LightGray
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tableGendt.AddCell(cell11)

            ' PremiumPaymentTerm is printed as stored, so a term of 10 gives "Year 1 to 10".
            cell11 = New PdfPCell(New Phrase(New Chunk("Year 1 to " + dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString(), font04U)))

            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 1
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tableGendt.AddCell(cell11)
            ' Grouped with "##,##0", so an AnnualPremium of 50000 prints as "Rs.50,000 per annum".
            cell11 = New PdfPCell(New Phrase(New Chunk("Rs." + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString()), "##,##0") + " per annum", font04U)))
            cell11.Border = PdfPCell.BOX
            ' Spanning the remaining two columns completes the second row: 1 + 2 = 3 cells.
            cell11.Colspan = 2
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tableGendt.AddCell(cell11)

            doc1.Add(tableGendt)

            ' Two 50:50 columns over a locked 400 points give 200 points each, the same layout as
            ' the page 2 table.
            Dim table3 As PdfPTable = New PdfPTable(2)
            table3.TotalWidth = 400
            table3.LockedWidth = True
            Dim widths3 As Integer() = New Integer(1) {50, 50}
            table3.SetWidths(widths3)


            para4 = New Paragraph(vbLf, font2)
            doc1.Add(para4)

            cell11 = New PdfPCell(New Phrase(New Chunk("Benefits Receivable", font04)))
            cell11.Border = PdfPCell.BOX
            ' Colspan 2 makes the heading fill the first row alone.
            cell11.Colspan = 2
            cell11.BackgroundColor = BaseColor.LightGray
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table3.AddCell(cell11)


            cell11 = New PdfPCell(New Phrase(New Chunk("Assumed rate of return", font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 1

            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table3.AddCell(cell11)

            cell11 = New PdfPCell(New Phrase(New Chunk("Maturity benefit at the end of year " + dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString(), font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 2

            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER

            table3.AddCell(cell11)

            ' The 8% row comes before the 6% row in this table, while the picture captions put the
            ' 8% figure above the 6% figure.
            cell11 = New PdfPCell(New Phrase(New Chunk("8%", font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 1
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table3.AddCell(cell11)


            ' This cell reads EstimatedBenefitAtMaturity10, the same value captioned "@ 8% ARR" on
            ' page 2.
            cell11 = New PdfPCell(New Phrase(New Chunk("Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity10").ToString()), "##,##0"), font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 1
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table3.AddCell(cell11)

            cell11 = New PdfPCell(New Phrase(New Chunk("6%", font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 1
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table3.AddCell(cell11)

            ' This cell reads EstimatedBenefitAtMaturity6, the same value captioned "@ 6% ARR" on
            ' page 2.
            cell11 = New PdfPCell(New Phrase(New Chunk("Rs. " + Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity6").ToString()), "##,##0"), font04U)))
            cell11.Border = PdfPCell.BOX
            cell11.Colspan = 1
            cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table3.AddCell(cell11)

            ' The benefits table is added before the blank line and the year-by-year table.
            doc1.Add(table3)


            ' A blank line in the 9-point bold face separates the benefits table from the year
            ' table.
            para7 = New Paragraph(vbLf, font9B)
            doc1.Add(para7)



            ' Untyped like notabW. It holds the 12-column year-by-year table.
            Dim table5


            '****************************Table5 : Loop*******************************
            table5 = New PdfPTable(12)
            ' The header takes two rows. Row one has Year, Age, Annual Premium and Guaranteed
            ' death benefit, then a four-column 6% group and a four-column 8% group (4 + 4 + 4
            ' = 12). Row two has four blank cells under the first four headings, then the
            ' eight value headings.
            table5.TotalWidth = 500
            table5.LockedWidth = True
            ' The relative widths sum to 620 and are scaled to 500 points: 35 becomes about
            ' 28.2, 50 about 40.3, 55 about 44.4 and 60 about 48.4.
            Dim widths5 As Integer() = New Integer(11) {35, 35, 50, 55, 55, 55, 60, 55, 55, 55, 55, 55}
            ' Twelve widths match the 12 columns. A count other than 12 raises DocumentException.
            table5.SetWidths(widths5)


            cell11 = New PdfPCell
            With cell11
                ' Border is a bit mask: top 1, bottom 2, left 4, right 8. 13 leaves out the
                ' bottom edge here, and 14 leaves out the top edge on the blank cell below, so
                ' each of the first four headings looks like one cell spanning both rows. 15
                ' is a full box.
                .Border = 13
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                ' A rise of -12 lowers the text by 12 points, toward the join of the two
                ' header rows.
                .Phrase = New Phrase(New Phrase(New Chunk("Year", font3).SetTextRise(-12)))
            End With
            ' Header cells are added left to right. The Year cell is column 1 of the first header
            ' row.
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11

                .BackgroundColor = BaseColor.LightGray
                ' The same 13 mask used for Year keeps the Age heading open at the bottom, so it
                ' joins the blank cell below it.
                .Border = 13
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase(New Phrase(New Chunk("Age", font3).SetTextRise(-12)))
            End With
            table5.AddCell(cell11)

            cell11 = New PdfPCell
            With cell11
                .Border = 13
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase(New Phrase(New Chunk("Annual Premium", font3).SetTextRise(-12)))
            End With
            table5.AddCell(cell11)

            cell11 = New PdfPCell
            With cell11
                .Border = 13
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase(New Phrase(New Chunk("Guaranteed death benefit", font3).SetTextRise(-12)))
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                ' Border 15 draws a full box around the group heading, which spans columns 5 to 8.
                .Border = 15
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Colspan = 4
                .Phrase = New Phrase("Assumed rate of return of 6%", font3)
            End With
            table5.AddCell(cell11)


            cell11 = New PdfPCell
            With cell11
                .BackgroundColor = BaseColor.LightGray
                .Border = 15
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' Spanning columns 9 to 12 completes the first header row: 4 single cells + 4 + 4
                ' = 12.
                .Colspan = 4

                .Phrase = New Phrase("Assumed rate of return of 8% ", font3)
            End With
            table5.AddCell(cell11)


            cell11 = New PdfPCell
            With cell11
                ' The four border-14 cells are the first four cells of the second header row,
                ' placed under Year, Age, Annual Premium and Guaranteed death benefit.
                .Border = 14
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
            End With
            table5.AddCell(cell11)

            cell11 = New PdfPCell
            With cell11
                .BackgroundColor = BaseColor.LightGray
                .Border = 14
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
            End With
            table5.AddCell(cell11)


            cell11 = New PdfPCell
            With cell11
                .Border = 14
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                .Border = 14
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                ' Rectangle.BOX has the same value as 15, so these cells draw the same full box as
                ' the cells set with the number.
                .Border = Rectangle.BOX
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                ' Columns 5 to 8 of the second row list the 6% values in the order regular
                ' additions, maturity addition, surrender value and loan amount. The data loop
                ' fills them in the same order.
                .Phrase = New Phrase("Estimated regular additions", font3)
            End With
            table5.AddCell(cell11)

            cell11 = New PdfPCell
            With cell11
                .Border = 15
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("Estimated maturity addition", font3)
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                .Border = Rectangle.BOX
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("Estimated surrender value", font3)
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                .Border = 15
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("Available Loan Amount", font3)
            End With
            table5.AddCell(cell11)

            cell11 = New PdfPCell
            With cell11
                .Border = 15
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                ' Columns 9 to 12 repeat the same four headings for the 8% group.
                .Phrase = New Phrase("Estimated regular additions", font3)
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                .Border = 15
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("Estimated maturity addition", font3)
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                .Border = Rectangle.BOX
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("Estimated surrender value", font3)
            End With
            table5.AddCell(cell11)
            cell11 = New PdfPCell
            With cell11
                .Border = Rectangle.BOX
                .BackgroundColor = BaseColor.LightGray
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER

                .Phrase = New Phrase("Available Loan Amount", font3)
            End With
            ' This cell completes the second header row with 4 blank + 8 value cells = 12.
            table5.AddCell(cell11)

            ' The loop variable is a row index starting at 0; the year printed comes from the
            ' PolicyYear column. Each pass adds exactly 12 cells in header order, and adding
            ' or dropping one shifts every later value into the wrong column. An empty
            ' "InvestmentReturn" table leaves only the two header rows.
            For year As Integer = 0 To dsEBI.Tables("InvestmentReturn").Rows.Count - 1
                ' PolicyYear is printed as stored, without conversion, so any text appears here.
                ' Only the money columns must be whole numbers.
                cell11 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(year).Item("PolicyYear").ToString(), font02)))
                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' Every data cell uses a full box, so the body forms a grid below the header.
                cell11.Border = 15
                table5.AddCell(cell11)

                ' Age is also printed as stored, without formatting.
                cell11 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(year).Item("Age").ToString(), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)
                ' The per-year AnnualPremium is grouped, so 50000 prints as "50,000". A
                ' non-integer value ends the build at this row.
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("AnnualPremium").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)

                ' This table shows only the 6% death benefit. The 8% group has no death
                ' benefit column here.
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("GuarantedDeathBenefit6").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)

                ' Columns 5 to 8 take the suffix-6 values in the same order as their headings.
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedRegularAdditions6").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)

                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedMaturityAddition6").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedSurrendervalue6").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedLoanAvailable6").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)


                ' The suffix-10 values fill the group headed 8%.
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedRegularAdditions10").ToString()), "##,##0"), font02)))

                ' Columns 9 to 12 take the suffix-10 values in the same order as the 6% group.
                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)

                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedMaturityAddition10").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedSurrendervalue10").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                table5.AddCell(cell11)
                cell11 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(year).Item("EstimatedLoanAvailable10").ToString()), "##,##0"), font02)))

                cell11.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                cell11.Border = 15
                ' The twelfth cell closes the row, so the next pass starts a new row at the Year
                ' column.
                table5.AddCell(cell11)

            Next
            ' A long table breaks across pages. HeaderRows is not set, so the two header rows
            ' print only where the table starts.
            doc1.Add(table5)
            '****************************End Table5 : Loop*******************************
            para7 = New Paragraph("Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. The above information must be read in conjunction with the sales brochures and policy documents. " + vbLf, font6)
            ' The left indent of 20 and right indent of 10 leave the note 535 − 30 = 505 points
            ' wide.
            para7.IndentationLeft = 20
            para7.IndentationRight = 10
            para7.SpacingAfter = 5
            ' The 5 points after this note are the last content on page 3.
            doc1.Add(para7)
            ' Page 4 holds the customer declaration.
            doc1.NewPage()


            Dim tableAmt As PdfPTable
            Dim cellAmt As PdfPCell
            ' tableAmt is created here and again below. Only the second instance is filled and
            ' added.
            tableAmt = New PdfPTable(1)
            cellAmt = New PdfPCell


            para3 = New Paragraph(vbLf, font2)
            doc1.Add(para3)

            Dim phAdd11 As New Phrase
            ' The heading uses the same underline and 3.5-point rise as the cover box, but without
            ' the trailing asterisk that ties the cover heading to the page 1 footnote.
            phAdd11.Add(New Chunk("OBTERO Prudential Lakhpati Solution " + vbLf, fontHeading).SetUnderline(1, 0).SetTextRise(3.5))
            ' The salutation built earlier names the customer in the declaration heading.
            phAdd11.Add(New Chunk("Customer declaration for  " + salutation, font2I))

            tableAmt = New PdfPTable(1)
            cellAmt = New PdfPCell

            With cellAmt
                .Border = Rectangle.BOX
                .Padding = 4
                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .VerticalAlignment = PdfPCell.ALIGN_TOP
                .BackgroundColor = BaseColor.LightGray
                .Phrase = phAdd11
            End With
            ' The single cell forms the only row of the declaration heading box.
            tableAmt.AddCell(cellAmt)

            doc1.Add(tableAmt)


            ' A blank line in the 9-point bold face separates the heading box from the summary
            ' table.
            para3 = New Paragraph(vbLf, font9B)
            doc1.Add(para3)



            Dim tableDisC
            Dim cellDisC As PdfPCell
            ' Seven equal columns over 450 points, about 64.3 each. The first seven cells are
            ' headings, and the next seven are values in the same order.
            tableDisC = New PdfPTable(7)
            tableDisC.TotalWidth = 450
            tableDisC.LockedWidth = True
            Dim widthDisC As Integer() = New Integer(6) {40, 40, 40, 40, 40, 40, 40}
            tableDisC.SetWidths(widthDisC)


            cellDisC = New PdfPCell
            With cellDisC

                ' Header cells have a full box and a grey background. The value cells in the
                ' second row keep the box but no background.
                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Product name", font3)))
            End With
            tableDisC.AddCell(cellDisC)

            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Policy term (Years)", font3)))
            End With
            tableDisC.AddCell(cellDisC)


            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Premium payment term (Years)", font3)))
            End With
            tableDisC.AddCell(cellDisC)

            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Premium payment mode", font3)))
            End With
            tableDisC.AddCell(cellDisC)
            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Modal premium (Rs.)", font3)))
            End With
            tableDisC.AddCell(cellDisC)
            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Annual premium (Rs.)", font3)))
            End With
            tableDisC.AddCell(cellDisC)

            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .BackgroundColor = BaseColor.LightGray
                .Phrase = New Phrase(New Phrase(New Chunk("Sum Assured (Rs.)", font3)))
            End With
            tableDisC.AddCell(cellDisC)
            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' The product name is fixed text, not read from the dataset. Only the six cells
                ' after it come from PremiumSummary.
                .Phrase = New Phrase(New Phrase(New Chunk("OBTERO Pru Guaranteed Savings Insurance Plan", font3)))
            End With
            tableDisC.AddCell(cellDisC)


            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' Term is printed as stored in the "Policy term" column.
                .Phrase = New Phrase(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString(), font3)))
            End With
            tableDisC.AddCell(cellDisC)

            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString(), font3)))
            End With
            tableDisC.AddCell(cellDisC)

            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' ModeOfPayment is printed as stored, so the wording is whatever the dataset
                ' holds.
                .Phrase = New Phrase(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("ModeOfPayment").ToString(), font3)))
            End With
            tableDisC.AddCell(cellDisC)

            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' The premium is grouped with "##,##0" and must be whole-number text.
                .Phrase = New Phrase(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString()), "##,##0"), font3)))
            End With
            tableDisC.AddCell(cellDisC)
            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                .Phrase = New Phrase(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString()), "##,##0"), font3)))
            End With
            tableDisC.AddCell(cellDisC)
            cellDisC = New PdfPCell
            With cellDisC

                .Border = Rectangle.BOX

                .HorizontalAlignment = PdfPCell.ALIGN_CENTER
                ' Sum Assured is taken from DeathBenefit, here and in both summary tables on
                ' the next page.
                .Phrase = New Phrase(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString()), "##,##0"), font3)))
            End With
            tableDisC.AddCell(cellDisC)

            ' The seven headings and seven values complete two rows, so both rows are drawn.
            doc1.Add(tableDisC)
            ' An empty paragraph is used only for its 10 points of spacing after the table.
            para3 = New Paragraph("", font2)
            para3.SpacingAfter = 10
            doc1.Add(para3)

            Dim table6
            Dim cell6 As PdfPCell
            ' table6 is declared without a type like the other untyped tables, so these property
            ' calls are late-bound.
            table6 = New PdfPTable(4)
            table6.TotalWidth = 500
            table6.LockedWidth = True
            ' 25:25:250:200 sums to 500, the locked total, so these widths are in points as
            ' written. A bullet takes one column and its text takes the other three.
            Dim width6 As Integer() = New Integer(3) {25, 25, 250, 200}
            table6.SetWidths(width6)

            ' A bare chunk holding a line feed adds one line break in the default font before the
            ' declaration list.
            doc1.Add(New Chunk(vbLf))

            para3 = New Paragraph(vbLf, font04U)
            doc1.Add(para3)

            ' The opening cell spans all four columns, so it fills a row by itself. The two
            ' trailing line feeds add blank space inside the cell before the first bullet.
            cell6 = New PdfPCell(New Phrase(New Chunk("I understand that:" + vbLf + vbLf, font04U)))
            ' A border width of 0 means no border is drawn, so the declaration reads as plain text
            ' rather than a grid.
            cell6.BorderWidth = 0
            cell6.Colspan = 4
            ' Numeric alignments follow Element: 0 left, 1 centre, 2 right, 3 justified.
            ' Bullets are right-aligned so they sit against their text.
            cell6.HorizontalAlignment = 3
            table6.AddCell(cell6)



            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            ' Right alignment keeps the bullet close to the text column that follows it.
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            cell6 = New PdfPCell(New Phrase(New Chunk("This solution is designed with OBTERO Pru Guaranteed Savings Insurance Plan. I am aware that it is not mandatory for me to apply for this solution. ", font04U)))
            cell6.BorderWidth = 0
            ' A text span of 3 completes the row after the 1-column bullet. The text gets 25 + 250
            ' + 200 = 475 points.
            cell6.Colspan = 3
            cell6.HorizontalAlignment = 3
            table6.AddCell(cell6)



            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)

            ' The declaration text is justified across its 475 points.
            cell6 = New PdfPCell(New Phrase(New Chunk("This is not a product brochure. I have separately gone through the product brochure of OBTERO Pru Guaranteed Savings Insurance Plan (UIN: 105N114V02) provided to me and have taken the decision to opt for this combination solution after having fully understood the risk factors, product terms and conditions as briefly indicated below: ", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 3
            table6.AddCell(cell6)

            cell6 = New PdfPCell(New Phrase(New Chunk("", font04U)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            cell6 = New PdfPCell(New Phrase(New Chunk("o " + " OBTERO Pru Guaranteed Savings Insurance Plan: Regular Additions, Maturity Additions, premium discontinuation, surrender, loan, policy revival. etc.", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 4
            table6.AddCell(cell6)

            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            ' The percentages here are part of the printed text. They do not feed any calculation
            ' in this method.
            cell6 = New PdfPCell(New Phrase(New Chunk("Maturity benefit under OBTERO Pru Guaranteed Savings Insurance Plan consists of Sum Assured (SA), guaranteed Regular Additions (RA) and Maturity Addition (MA). The RA shall be calculated as a percentage of the SA and RA rate is guaranteed to be 50% of the annualized gross redemption yield (GRY) of the 10-year Government Securities (G-Sec), rounded down to the lower 0.2%. The RA rate shall be declared every quarter and will be applicable to all policies whose policy anniversary falls in that quarter. The applicable RA shall accrue to your policy at the end of each policy year. ", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 3
            table6.AddCell(cell6)

            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            cell6 = New PdfPCell(New Phrase(New Chunk("For the purpose of illustration, the Company has assumed 6% and 8% as the rates of investment returns. The returns shown in the illustration are not guaranteed and they are not the upper or lower limits of what I might get back, as the value of my policy depends on a number of factors including future investment performance. ", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 3
            table6.AddCell(cell6)

            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            cell6 = New PdfPCell(New Phrase(New Chunk("The benefit of this solution shall accrue only if I continue to pay premiums for the entire  premium payment term. ", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 3
            table6.AddCell(cell6)


            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            cell6 = New PdfPCell(New Phrase(New Chunk("The benefits available under this solution shall be as per the policy terms and conditions of OBTERO Pru Guaranteed Savings Insurance Plan.", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 3
            table6.AddCell(cell6)


            cell6 = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell6.BorderWidth = 0
            cell6.Colspan = 1
            cell6.HorizontalAlignment = 2
            table6.AddCell(cell6)
            ' This bullet is the last one in the list. The confirmation cell that follows spans
            ' all four columns.
            cell6 = New PdfPCell(New Phrase(New Chunk("The premium quoted above is only base premium. The actual premium shall comprise of base premium, extra premium, if any, rider premium, if any, and service tax and swachh bharat cess (if applicable), as per applicable rates. The tax laws are subject to amendments from time to time. Please refer Benefit Illustration for the details of the actual premium amount. ", font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 3
            table6.AddCell(cell6)

            ' The name in the confirmation is the salutation built earlier, title included.
            cell6 = New PdfPCell(New Phrase(New Chunk(vbLf + vbLf + "I, " + salutation + ", hereby confirm that I have understood the combination solution features explained to me." + vbLf, font04U)))
            cell6.BorderWidth = 0
            cell6.HorizontalAlignment = 3
            cell6.Colspan = 4
            ' Colspan 4 puts the confirmation on a row of its own below the last bullet.
            table6.AddCell(cell6)

            ' The declaration table is added as one block. It breaks across pages only if it is
            ' too tall for the space left.
            doc1.Add(table6)

            para3 = New Paragraph(vbLf + vbLf, font04U)
            doc1.Add(para3)


            para = New Paragraph(vbLf + "Date: ___________________________", font4)
            ' The run of spaces moves "Customer Signature" to the right on the same line. The
            ' gap depends on the 6-point font, so changing font4 moves the signature field.
            para.Add(New Chunk("                                                                                        Customer Signature: ___________________________", font4))
            para.SetAlignment("Left")
            ' The indentation of 42 points is applied to the whole line, so the date and the
            ' signature field move together.
            para.IndentationLeft = 42
            doc1.Add(para)

            para = New Paragraph(vbLf, font08U)
            ' The 100 points after this paragraph are the last content on page 4.
            para.SpacingAfter = 100
            para.IndentationLeft = 20
            para.IndentationRight = 10
            doc1.Add(para)

            ' Page 5 holds the product summary, benefit summary, detailed illustration and
            ' disclaimers.
            doc1.NewPage()
            Dim tableLom As PdfPTable
            ' No TotalWidth is set, so the table takes the PdfPTable default of 80% of the
            ' 535-point text width, about 428 points, in two equal columns.
            tableLom = New PdfPTable(2)
            Dim celllom As PdfPCell = Nothing


            ' The trailing spaces hold the right-aligned text away from the right edge.
            celllom = New PdfPCell(New Phrase(New Chunk("Proposal No. : _________       ", font3)))
            ' The proposal and policy number lines each span both columns and have no border, so
            ' they sit right-aligned above the product summary box.
            celllom.Colspan = 2
            celllom.BorderWidth = 0
            celllom.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk("Policy No. : _________          ", font3)))
            celllom.Colspan = 2
            celllom.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            celllom.BorderWidth = 0
            tableLom.AddCell(celllom)
            ' A one-space chunk in the 11-point bold face gives a blank row that separates the
            ' number lines from the title.
            celllom = New PdfPCell(New Phrase(New Chunk(" ", font01)))
            celllom.Colspan = 2
            celllom.BorderWidth = 0
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk("Product Summary", font01)))
            celllom.Colspan = 2
            ' HorizontalAlignment 1 centres the title across the two spanned columns.
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            ' From here on, each label cell is followed by exactly one value cell, so every pair
            ' fills one row of two.
            celllom = New PdfPCell(New Phrase(New Chunk("Name of the Product:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' The product name and the identification number in the next pair are fixed text, not
            ' read from the dataset.
            celllom = New PdfPCell(New Phrase(New Chunk("OBTERO Pru Guaranteed Savings Insurance Plan", font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Unique Identification No. :", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk("105N114V02", font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Prepared For:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' The value cell shows the full salutation, title included.
            celllom = New PdfPCell(New Phrase(New Chunk(salutation, font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Age of the life assured:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' Age is printed as stored, followed by " Years".
            celllom = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("Age").ToString() + " Years", font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Premium Payment Term:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("PremiumPaymentTerm").ToString() + " Years", font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Policy Term:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("Term").ToString() + " Years", font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Mode of Premium Payment:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0).Item("ModeOfPayment").ToString(), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)


            celllom = New PdfPCell(New Phrase(New Chunk("Sales Channel:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' Assigning the Object cell value to String converts it implicitly. A DBNull value
            ' raises InvalidCastException, which the outer Catch takes.
            Dim saleschannel As String = dsEBI.Tables("PremiumSummary").Rows(0).Item("SalesChannel")
            ' A new cell is assigned to cell11 here rather than celllom. It is still the second
            ' cell of the pair, so the row stays complete.
            cell11 = New PdfPCell(New Phrase(New Chunk(" " + saleschannel, font2)))
            cell11.HorizontalAlignment = 1
            tableLom.AddCell(cell11)

            celllom = New PdfPCell(New Phrase(New Chunk("Sum Assured:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' Values in the summary tables are printed as stored, without digit grouping, so
            ' 500000 prints as "Rs. 500000".
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString(), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Installment amount:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' AnnualPremium is printed as stored, without digit grouping.
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString(), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)


            celllom = New PdfPCell(New Phrase(New Chunk("Service tax and cesses, as applicable, per instalment payment:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' ServiceTax and EduCess are added as 32-bit integers and printed without
            ' grouping, so 1500 and 45 give "Rs. 1545". Both must be integer text.
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + CStr(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("ServiceTax").ToString()) + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("EduCess").ToString())), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Total premium payable at inception:", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' TotalFirstPremium is printed as stored. It is not recomputed here.
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("TotalFirstPremium").ToString(), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Premium Installment amount in second year with service tax (1.545%):", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + CStr(Math.Round(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("BasePremium").ToString()) + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0).Item("BasePremium").ToString()) * 5)), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Annual premium (excl. Tax):", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremium").ToString(), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            celllom = New PdfPCell(New Phrase(New Chunk("Annual premium (incl. Tax):", font9B)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)
            ' AnnualPremiumWithTax is printed as stored, next to the untaxed AnnualPremium in the
            ' row above.
            celllom = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("AnnualPremiumWithTax").ToString(), font2)))
            celllom.HorizontalAlignment = 1
            tableLom.AddCell(celllom)

            ' The product summary table is added before the benefit summary.
            doc1.Add(tableLom)
            para3 = New Paragraph(vbLf, font2)
            doc1.Add(para3)


            Dim tableLom2 As PdfPTable
            tableLom2 = New PdfPTable(3)
            Dim celllom2 As PdfPCell = Nothing
            ' 120:80:80 over the default 428 points gives about 183.4, 122.3 and 122.3.
            Dim widthsGendt2 As Integer() = New Integer(2) {120, 80, 80}
            tableLom2.SetWidths(widthsGendt2)


            ' The title spans all three columns and fills the first row.
            celllom2 = New PdfPCell(New Phrase(New Chunk("Benefit Summary", font01)))
            celllom2.Colspan = 3
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)

            ' The empty top-left cell sits above the row labels, so the two scenario headings line
            ' up over their value columns.
            celllom2 = New PdfPCell(New Phrase(New Chunk("", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            ' Scenario 1 reads the suffix-6 columns and Scenario 2 reads the suffix-10 columns
            ' in every row below.
            celllom2 = New PdfPCell(New Phrase(New Chunk("Scenario 1 @ 6%", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Scenario 2 @ 8%", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)

            celllom2 = New PdfPCell(New Phrase(New Chunk("Sum Assured ", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            ' Both scenario columns print the same DeathBenefit value. Only the addition and
            ' maturity rows differ between the scenarios.
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("DeathBenefit").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)

            celllom2 = New PdfPCell(New Phrase(New Chunk("Estimated Regular Additions(RAs) till end of the term ", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            ' These totals come from the single PremiumSummary row, not from summing the
            ' InvestmentReturn rows.
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedRegularAdditions6").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedRegularAdditions10").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)

            celllom2 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Additions", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedMaturityAddition6").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedMaturityAddition10").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Benefit", font9B)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            ' The estimated maturity benefit rows match the "@ 6%" and "@ 8% ARR" captions on page
            ' 2, since they read the same columns.
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity6").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            celllom2 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0).Item("EstimatedBenefitAtMaturity10").ToString(), font2)))
            celllom2.HorizontalAlignment = 1
            tableLom2.AddCell(celllom2)
            ' The benefit summary has five rows: the title, the scenario headings and three value
            ' rows... plus the sum assured row, six rows in all, each of three cells.
            doc1.Add(tableLom2)
            para3 = New Paragraph(vbLf, font2)
            doc1.Add(para3)


            Dim tableDiv1 As PdfPTable
            tableDiv1 = New PdfPTable(13)
            Dim celllom1 As PdfPCell = Nothing

            ' 595 − (25 + 40 + 20) = 510 points, split equally over 13 columns at about 39.2
            ' each, since no widths are set.
            tableDiv1.TotalWidth = doc1.PageSize.Width - (25 + doc1.LeftMargin + doc1.RightMargin)

            tableDiv1.LockedWidth = True


            ' The header uses three rows. The title spans 13 columns, then a blank 3 plus a 6%
            ' group of 5 plus an 8% group of 5 makes 13, then come the 13 column labels.
            celllom1 = New PdfPCell(New Phrase(New Chunk("Detailed benefit illustration", font01)))
            celllom1.Colspan = 13
            celllom1.HorizontalAlignment = 1

            tableDiv1.AddCell(celllom1)

            ' The blank cell spans the three columns above Policy Year, Age and Premium, so each
            ' rate heading sits over its own five columns.
            celllom1 = New PdfPCell(New Phrase(New Chunk("", font2)))
            celllom1.Colspan = 3
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 6%", font3)))
            celllom1.Colspan = 5
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 8%", font3)))
            celllom1.Colspan = 5
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            ' The 13 labels follow the order the loop fills: year, age, premium, then for each
            ' rate regular additions, maturity addition, death benefit, surrender value and loan.
            ' This order differs from the page 3 table, where the death benefit comes before the
            ' rate groups.
            celllom1 = New PdfPCell(New Phrase(New Chunk("Policy Year", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Age (Years)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Annualised Premium (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated Regular Additions (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Addition (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Guaranteed Death Benefit (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated Surrender Value (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated loan available (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated Regular Additions (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Addition (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)

            celllom1 = New PdfPCell(New Phrase(New Chunk("Guaranteed Death Benefit (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated Surrender Value (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            celllom1 = New PdfPCell(New Phrase(New Chunk("Estimated loan available (Rs.)", font3)))
            celllom1.HorizontalAlignment = 1
            tableDiv1.AddCell(celllom1)
            ' Each pass adds 13 cells matching the labels: year, age, premium, five 6% values
            ' and five suffix-10 values. Unlike the page 3 table, this one shows a death
            ' benefit for both rates.
            For rowIndex As Integer = 0 To dsEBI.Tables("InvestmentReturn").Rows.Count - 1
                ' PolicyYear and Age are printed as stored. The other eleven cells go through
                ' Convert.ToInt64.
                celllom1 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("PolicyYear").ToString(), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("Age").ToString(), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("AnnualPremium").ToString()), "##,##0"), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)
                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedRegularAdditions6").ToString()), "##,##0"), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)
                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedMaturityAddition6").ToString()), "##,##0"), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("GuarantedDeathBenefit6").ToString()), "##,##0"), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedSurrendervalue6").ToString()), "##,##0"), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedLoanAvailable6").ToString()), "##,##0"), font02)))
                celllom1.HorizontalAlignment = 1
                tableDiv1.AddCell(celllom1)

                ' The suffix-10 cells do not set HorizontalAlignment, so they take the PdfPCell
                ' default of left alignment, while the columns before them are centred.
                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedRegularAdditions10").ToString()), "##,##0"), font02)))
                tableDiv1.AddCell(celllom1)
                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedMaturityAddition10").ToString()), "##,##0"), font02)))
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("GuarantedDeathBenefit10").ToString()), "##,##0"), font02)))
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedSurrendervalue10").ToString()), "##,##0"), font02)))
                tableDiv1.AddCell(celllom1)

                celllom1 = New PdfPCell(New Phrase(New Chunk(Format(Convert.ToInt64(dsEBI.Tables("InvestmentReturn").Rows(rowIndex).Item("EstimatedLoanAvailable10").ToString()), "##,##0"), font02)))
                tableDiv1.AddCell(celllom1)
            Next
            ' As with the page 3 table, HeaderRows is not set, so the three header rows appear
            ' only at the start if the table runs onto another page.
            doc1.Add(tableDiv1)
            para3 = New Paragraph(vbLf, font2)
            doc1.Add(para3)


            Dim table7lom As PdfPTable
            table7lom = New PdfPTable(2)
            Dim cell44lom As PdfPCell = Nothing
            ' 20:490 sums to the locked 510, so the widths are in points: a 20-point bullet
            ' column and 490 points for text.
            table7lom.TotalWidth = 510
            table7lom.LockedWidth = True

            Dim width7lom As Integer() = New Integer(1) {20, 490}
            table7lom.SetWidths(width7lom)

            ' Each bullet sits centred in the 20-point column, and its text fills the 490-point
            ' column beside it.
            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)

            ' Despite the name, font2Italic1 is 9-point plain black, not italic. It sets all of
            ' these notes and the numbered disclaimers.
            cell44lom = New PdfPCell(New Phrase(New Chunk("OBTERO Pru Guaranteed Savings Insurance Plan is only the name of the policy and does not in any way indicate the quality of the policy, its future prospects or returns. ", font2Italic1)))
            cell44lom.BorderWidth = 0
            ' The notes are justified within their 490-point column.
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("The above illustration is applicable to a standard life (from medical, life style and occupation point of view). ", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)
            cell44lom = New PdfPCell(New Phrase(New Chunk("The main objective of the illustration is that the client is able to understand the features of the product and the nature of benefits under different circumstances with some level of quantification.", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)
            cell44lom = New PdfPCell(New Phrase(New Chunk("Regular Addition (RA) once declared is guaranteed. ", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)
            cell44lom = New PdfPCell(New Phrase(New Chunk("The above amounts assume that all premiums are paid when due. Further, the above Guaranteed Death Benefit (GDB) and Surrender Values are illustrated assuming that all the instalment premiums payable in a policy year are paid and that the event occurs at the end of the policy year. The benefits payable will be lower than those illustrated above if death or surrender takes place before the end of the policy year or if all the instalment premiums payable in that policy year have not been paid.", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)
            cell44lom = New PdfPCell(New Phrase(New Chunk("The above estimated maturity benefit is based on RA every year and a Maturity Addition (MA). The rates of the RA and MA are not guaranteed and vary year on year. The rate for RA is guaranteed to be 50% of the annualised Gross Redemption Yield (GRY) of the 10-year G-Sec as at the Review Date immediately preceding the policy anniversary. The Review Date shall be the 7th of the first month of every quarter. In case the 7th is not a working day, the GRY of the next working day shall be considered for this purpose. ", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)
            cell44lom = New PdfPCell(New Phrase(New Chunk("The amounts above are indicative and are based on the age, premium term, policy term, payment frequency and sum assured chosen. This may change at a policy level based on the actual premium paid, premium payment term, policy term opted for and the age of the policyholder. ", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)


            cell44lom = New PdfPCell(New Phrase(New Chunk("•", font9B)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table7lom.AddCell(cell44lom)
            cell44lom = New PdfPCell(New Phrase(New Chunk("For the purpose of illustrations we have assumed 6% and 8% as the lower and the higher rates respectively, in the calculations. These are in accordance with the guidelines issued by the Life Insurance Council and in no way signify our expectations of actual rates. The actual rate may be higher or lower than the above rates. For calculating RA, we have assumed the GRY of a 10 Year G-Sec as 6% and 8% for Scenario 1 and Scenario 2 respectively. ", font2Italic1)))
            cell44lom.BorderWidth = 0
            cell44lom.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED
            table7lom.AddCell(cell44lom)

            ' The notes table has eight rows, one per bullet, each with a bullet cell and a text
            ' cell.
            doc1.Add(table7lom)


            ' The heading uses the 12-point underlined face and has no indentation, so it starts
            ' at the left margin.
            para = New Paragraph("Disclaimers", fontDisclaimer)
            doc1.Add(para)

            para = New Paragraph(vbLf, font2)
            doc1.Add(para)
            Dim table1 As PdfPTable
            table1 = New PdfPTable(2)
            Dim cell1 As PdfPCell = Nothing
            table1.TotalWidth = 510
            table1.LockedWidth = True
            ' 40:470 sums to the locked 510, giving numbers a 40-point column and text 470
            ' points.
            Dim width1 As Integer() = New Integer(1) {40, 470}
            table1.SetWidths(width1)


            ' The numbers are fixed text. Adding or removing a disclaimer means renumbering the
            ' cells that follow.
            cell1 = New PdfPCell(New Phrase(New Chunk("1.", font9B)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table1.AddCell(cell1)

            cell1 = New PdfPCell(New Phrase(New Chunk("The policy acquires a surrender value if premiums are paid for at least 3 consecutive policy years. The guaranteed surrender value will be equal to thirty five percent of all premiums paid excluding the first year premium, all extra premiums and premiums for rider benefits. The present value of accrued vested reversionary bonuses, if any, will be paid along with the guaranteed surrender value. The company, at its discretion, may also pay non-guaranteed surrender value which may be higher.", font2Italic1)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED

            table1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase(New Chunk("2.", font9B)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table1.AddCell(cell1)

            cell1 = New PdfPCell(New Phrase(New Chunk("The above information must be read in conjunction with the sales brochure and policy document.", font2Italic1)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED

            table1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase(New Chunk("3.", font9B)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table1.AddCell(cell1)

            cell1 = New PdfPCell(New Phrase(New Chunk("Tax Benefits are as per the Income Tax Act, 1961, and are subject to any amendments made thereto from time to time.", font2Italic1)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED

            table1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase(New Chunk("4.", font9B)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table1.AddCell(cell1)

            cell1 = New PdfPCell(New Phrase(New Chunk("Service tax and cesses will be charged extra as per applicable rates. Tax laws are subject to amendments from time to time. ", font2Italic1)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED

            table1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase(New Chunk("5.", font9B)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            table1.AddCell(cell1)

            cell1 = New PdfPCell(New Phrase(New Chunk("For any further clarifications, please feel free to contact your advisor / FSC or e-mail us on info@insurer.example", font2Italic1)))
            cell1.BorderWidth = 0
            cell1.HorizontalAlignment = PdfPCell.ALIGN_JUSTIFIED

            table1.AddCell(cell1)

            ' Five numbered rows, each with a number cell and a text cell, fill the two-column
            ' table.
            doc1.Add(table1)

            ' Two leading line feeds put space above the quoted notice. Its single quotes are
            ' ordinary characters, not escapes.
            para3 = New Paragraph(vbLf + vbLf + " As required by the Life Insurance Council please note 'Some benefits are guaranteed and some benefits are variable with returns based on the future performance of your Insurer carrying on Life Insurance business. If your policy offers guaranteed returns then these will be clearly marked 'guaranteed' in the illustration table on this page. If your policy offers variable returns then the illustrations on this page will show two different rates of assumed future investment returns. These assumed rates of return are not guaranteed and they are not the upper or lower limits of what you might get back, as the value of your policy is dependant on a number of factors including future investment performance'.", font2Italic1)
            para3.SetAlignment("Justify")
            para3.IndentationRight = 10
            ' Indenting 10 points on each side leaves 515 points for the notice text.
            para3.IndentationLeft = 10
            doc1.Add(para3)



            para3 = New Paragraph(vbLf + vbLf, font2)
            doc1.Add(para3)


            ' A paragraph built from one chunk takes that chunk's 10-point font for its line
            ' spacing.
            para = New Paragraph(New Chunk("I ________________________________________, having received the information with respect to the above,have understood the above illustration before entering into the contract.", font2))
            doc1.Add(para)

            'Adding signature and place at the end of the document


            Dim table4 As PdfPTable
            table4 = New PdfPTable(2)
            Dim cell2 As PdfPCell = Nothing
            ' Full text width: 595 − (40 + 20) = 535 points.
            table4.TotalWidth = doc1.PageSize.Width - (doc1.LeftMargin + doc1.RightMargin)
            ' With no widths set, the two columns are equal: 535 / 2 = 267.5 points each.
            table4.LockedWidth = True

            cell2 = New PdfPCell(New Phrase(New Chunk("Marketing Official's Signature:", font04U)))
            ' HorizontalAlignment 0 is left, and Border 0 is no border, so the signature labels
            ' print as plain text.
            cell2.HorizontalAlignment = 0
            cell2.Border = 0
            table4.AddCell(cell2)

            ' The trailing spaces hold the centred signature line a little to the left of the
            ' column's centre.
            cell2 = New PdfPCell(New Phrase(New Chunk("Policyholder's Signature:______________________________         ", font04U)))
            cell2.Border = 0
            cell2.HorizontalAlignment = 1
            table4.AddCell(cell2)


            cell2 = New PdfPCell(New Phrase(New Chunk("Company Seal :", font04U)))

            ' The seal, place and date cells each span both columns, so each sits on a row of its
            ' own.
            cell2.Colspan = 2
            cell2.HorizontalAlignment = 0
            cell2.Border = 0
            table4.AddCell(cell2)
            cell2 = New PdfPCell(New Phrase(New Chunk("Place :", font04U)))

            cell2.Border = 0
            cell2.Colspan = 2
            cell2.HorizontalAlignment = 0
            table4.AddCell(cell2)

            cell2 = New PdfPCell(New Phrase(New Chunk("Date :", font04U)))
            cell2.Border = 0
            cell2.Colspan = 2
            cell2.HorizontalAlignment = 0

            table4.AddCell(cell2)
            ' The contact block is one centred cell spanning both columns. Line feeds inside the
            ' chunk separate its lines.
            cell2 = New PdfPCell(New Phrase(New Chunk("OBTERO Prudential Life Insurance Company Limited. " + vbLf + "10, Sample Road, Example Park, Sample City - 400000 " + vbLf + "Email: info@insurer.example " + vbLf + "www.insurer.example", font04U)))
            cell2.Colspan = 2
            cell2.Border = 0
            cell2.HorizontalAlignment = 1

            table4.AddCell(cell2)

            ' Set before Add so the signature block starts 50 points below the preceding
            ' paragraph.
            table4.SpacingBefore = 50
            ' The signature table is the last content added before Finally closes the document.
            doc1.Add(table4)

        Catch de As DocumentException
        Catch ioe As IOException
        Catch ex As Exception
        Finally
            ' Runs whether or not an exception occurred. It finishes whatever was written and
            ' closes the output stream.
            doc1.Close()
        End Try
        ' Returned in every case, including after a caught exception, when the file may be
        ' incomplete or may not exist.
        Return fileName
    End Function ' CreatePDFLakhapati
End Class
