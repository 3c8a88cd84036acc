Imports System.IO
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class ForeverIncome
    Inherits Product


    ''' <summary>
    ''' Builds the combined illustration from dsEBI and writes it to pdfFilePath. It reads row 0 of
    ''' PremiumSummary, EBIResponse, ComboInvestmentReturn, AnnuityDetails, Annuity10 and Annuity6,
    ''' and every row of ComboInvestmentReturn and InvestmentReturn. A missing table, or an empty
    ''' one read at row 0, throws. Reads before the Try (mode, age, gender, first name, the file
    ''' delete) throw straight to the caller. Exceptions raised inside the Try are passed on to the
    ''' caller, and the Finally still closes the document.
    ''' </summary>
    Protected Sub CreatePDF(ByVal dsEBI As DataSet)
        Dim annotation As String = "p.a."
        ' The mode is compared upper-cased, so "Yearly" and "YEARLY" both match. Every other mode,
        ' including an empty value, gets " p.m.". The leading space is there because the
        ' annotation is appended straight after the amount, as in "Rs.25000/- p.a.".
        If dsEBI.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString.ToUpper = "YEARLY" Then
            ' A "Yearly" mode in any casing lands here. The suffix is then appended in both
            ' "Premiums payable" tables and in the premium label on the A1 graphic, giving for
            ' example "Rs.25000/- p.a.".
            annotation = " p.a."
        ElseIf dsEBI.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString.ToUpper = "HALF-YEARLY" Then
            ' Only the hyphenated spelling matches this branch. "Half-Yearly" or "half-yearly"
            ' prints " Half-Yearly", while "Half Yearly" without the hyphen drops to the monthly
            ' suffix.
            annotation = " Half-Yearly"
        Else
            annotation = " p.m."
        End If

        ' GSTrate is used only for the per-instalment tax figure in the product summary. Other
        ' tax-inclusive amounts are read from PremiumSummary as given.
        Dim GSTrate As Double = 0.0309
        ' LocationPath is the base directory for both the images and the output file. The Images
        ' folder and the PDFs folder must already exist under it, or Image.GetInstance or the
        ' FileStream constructor throws.
        Dim LocationPath As String
        Dim imagepath As String
        ' age only decides which cover image is used and is never printed. Every printed age comes
        ' from PremiumSummary or from the yearly rows.
        Dim age As Integer
        ' gender holds the raw EBIResponse text. Its only use is the comparison with "MALE" when
        ' the salutation gen is built.
        Dim gender As String
        Dim fontTheadK As Font
        Dim fontTheadA As Font
        Dim fontTheadF As Font
        Dim fontThead As Font
        Dim fontTbodyNormal As Font
        Dim fontFooter As Font
        Dim fontTbodyHighlight As Font
        Dim fontTheadUN As Font
        Dim fontTheadANI As Font
        Dim fontContentUN As Font
        Dim fontTheadTitle As Font
        Dim fontTheadAN As Font
        Dim fontTheadANB As Font
        Dim fontFooter1BNI As Font
        Dim fontTblUnder As Font
        Dim fontTheadFBNI As Font
        Dim fontFooter9 As Font
        Dim fontFooter7 As Font
        Dim fontFooter6 As Font
        Dim fontTbody7 As Font
        Dim fontFootFootSmall As Font
        Dim fontFooter1N As Font
        ' doc is assigned before the Try, so it is never Nothing when the Finally calls doc.Close.
        Dim doc As Document
        ' fname is combined with the Mr./Ms. prefix in gen. It is also used on its own in the
        ' customer declaration sentence.
        Dim fname As String = ""
        ' The paths below are joined by plain concatenation, so this base directory must end with
        ' a separator for "Images\" and "/PDFs" to land inside it.
        LocationPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' The cover-image age comes from ComboInvestmentReturn, while the text and tables use the
        ' Age in PremiumSummary. This value must be a whole number or Convert.ToInt32 throws
        ' before the Try.
        age = Convert.ToInt32(dsEBI.Tables("ComboInvestmentReturn").Rows(0)("Age").ToString())
        ' This read comes before the output file is deleted or created, so an empty EBIResponse
        ' table throws without touching any file.
        gender = dsEBI.Tables("EBIResponse").Rows(0)("Gender").ToString()
        ' The backslash ties this path to Windows-style separators. Each image name is appended
        ' directly, as in Images\A1.jpg.
        imagepath = LocationPath & "Images\"
        ' pdfFilePath is a class member, so it keeps this path after the method returns. The name
        ' carries a timestamp to the second, so two runs in the same second share one path, and
        ' the earlier file is deleted by the check below.
        pdfFilePath = LocationPath & "/PDFs/GSIP_IA" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".pdf"
        ' A DBNull FirstName becomes an empty string through ToString. The salutation is then just
        ' "Mr." or "Ms.", and the declaration reads "I, , hereby confirm".
        fname = dsEBI.Tables("EBIResponse").Rows(0)("FirstName").ToString()
        ' Choose fonts by the size and style arguments set here; fontTbodyNormal, for instance, is
        ' 8-point bold underlined.
        fontTheadK = FontFactory.GetFont("Zurich BT", 18, iTextSharp.text.Font.NORMAL)
        ' fontTheadA, 9-point regular, is the main body face. It carries the introduction
        ' paragraphs, the premium and benefit tables, the A1 graphic labels and most declaration
        ' cells.
        fontTheadA = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.NORMAL)
        fontTheadF = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.BOLD)
        ' fontThead, 10-point bold, is used for the "Presentation for" line at the bottom of the
        ' grey cover box.
        fontThead = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD)
        fontTbodyNormal = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        fontFooter = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.UNDERLINE)
        fontTbodyHighlight = FontFactory.GetFont("Verdana", 13, iTextSharp.text.Font.BOLD, New BaseColor(0, 0, 0))
        fontTheadUN = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        fontTheadANI = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        ' fontContentUN, 6-point regular, carries the footnotes and the raised "1" and "2"
        ' markers. That is why the markers are smaller than the 9-point text around them.
        fontContentUN = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
        ' fontTheadTitle sets black explicitly and is used for the title cell of the cover box.
        fontTheadTitle = FontFactory.GetFont("Verdana", 13, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE, New BaseColor(0, 0, 0))
        ' fontTheadAN and fontTheadANB are the 8-point pair for the yearly tables. The bold one
        ' also sets the ten-column headings and the last row of that table.
        fontTheadAN = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.NORMAL)
        fontTheadANB = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD)
        fontFooter1BNI = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.BOLD Or iTextSharp.text.Font.UNDERLINE)
        fontTblUnder = FontFactory.GetFont("Verdana", 10, iTextSharp.text.Font.BOLD)
        fontTheadFBNI = FontFactory.GetFont("Verdana", 9, New BaseColor(255, 0, 0))
        fontFooter9 = FontFactory.GetFont("Verdana", 8, iTextSharp.text.Font.NORMAL)
        ' fontFooter7, 7-point italic, is used for the tagline under the cover title.
        fontFooter7 = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.ITALIC)
        fontFooter6 = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.ITALIC)
        ' fontTbody7, 7-point regular, is the face for the A2 graphic labels and for the text of
        ' the declaration points.
        fontTbody7 = FontFactory.GetFont("Verdana", 7, iTextSharp.text.Font.NORMAL)
        ' fontFootFootSmall, 9-point bold, labels the product summary and benefit summary rows. It
        ' also sets the bullets and numbers in the notes tables.
        fontFootFootSmall = FontFactory.GetFont("Verdana", 9, iTextSharp.text.Font.BOLD)
        ' fontFooter1N, 6-point bold, sets the headings of the thirteen-column table, where each
        ' column is only about 39 points wide (510 / 13).
        fontFooter1N = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.BOLD)

        ' This delete runs outside the Try, so a file that cannot be deleted throws to the caller.
        If File.Exists(pdfFilePath) Then
            ' If another process holds the old file open, File.Delete throws an IOException here.
            ' That happens before the writer exists, so nothing of the new document is written.
            File.Delete(pdfFilePath)
        End If

        ' The page is A4 (595 x 842 points) with margins of 40 left, 20 right, 42 top and 35
        ' bottom, which leaves 535 points of text width.
        doc = New Document(PageSize.A4, 40, 20, 42, 35)

        Try
            ' The FileStream is handed to the writer; doc.Close in the Finally flushes the PDF and
            ' closes the stream.
            Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream(pdfFilePath, FileMode.Create))

            ' The page event is set before doc.Open so its handlers also run for the first page.
            Dim Obj As New itsEvents()
            writer.PageEvent = Obj

            'Opening the doc for adding content to it
            doc.Open()
            Dim imageName As Image

            ' Ages up to and including 45 get imgAge45.JPG; 46 and above get imgAge60.JPG.
            If (age <= 45) Then
                ' Image.GetInstance reads the file straight away. A missing image throws inside
                ' the Try, and the Finally still closes the partly built document.
                imageName = Image.GetInstance(imagepath + "imgAge45.JPG")
            Else
                imageName = Image.GetInstance(imagepath + "imgAge60.JPG")
            End If


            Dim canvas As PdfContentByte
            ' canvas is the writer's direct content layer. Every ColumnText label and the footer
            ' disclaimer are drawn on it, at absolute positions on whichever page is current when
            ' each Go runs.
            canvas = writer.DirectContent
            Dim para As New Paragraph
            Dim p1 As New Paragraph(Environment.NewLine)

            ' ScaleToFit keeps the aspect ratio and scales the image until it fits within 500 x
            ' 500 points.
            imageName.ScaleToFit(500, 500)
            ' The cover image is added in the flow, with no absolute position, so these spacings
            ' do apply. They put 30 points above it and 10 points between it and the grey title
            ' box.
            imageName.SpacingBefore = 30.0F
            imageName.SpacingAfter = 10.0F
            ' For an Image, Alignment 1 is the centre value, so the scaled cover image sits
            ' centred within the 535-point text width.
            imageName.Alignment = 1
            ' The cover image is the first element added, so it opens page 1, and the title box
            ' and introduction flow after it.
            doc.Add(imageName)

            Dim leftPos As Single = doc.PageSize.Top - 10
            Dim topp As Single = doc.PageSize.Right - 150
            leftPos = 10
            topp = 10
            Dim gen As String
            ' Any value other than MALE (in any case), including a blank gender, gets "Ms.". gen
            ' is reused as the salutation on the cover, in the introduction, in the declaration
            ' heading and in the product summary.
            If gender.ToUpper = "MALE" Then
                ' No space is put between the prefix and the name, so the text is "Mr." directly
                ' followed by fname. With an empty fname, gen is just "Mr.".
                gen = "Mr." + fname
            Else
                gen = "Ms." + fname
            End If

            ' Coordinates are in points from the bottom-left corner of the page. left1 and top1
            ' are reset before each graphic, and every overlay label is placed by an offset from
            ' them, so moving a graphic means moving its labels with it.
            Dim left1 As Single = 65
            Dim top1 As Single = 125


            ' SavingsIncome.jpg is placed at (65, 125). With ScaleToFit(500, 143) it is at most
            ' 143 points tall, so it covers y 125 to at most 268, near the foot of page 1.
            Dim chunkImage As Image = Image.GetInstance(imagepath + "SavingsIncome.jpg")
            ' Both limits are maximums. A wide source reaches 500 points wide with a smaller
            ' height, and a tall one reaches 143 points high with a smaller width.
            chunkImage.ScaleToFit(500, 143)
            chunkImage.SpacingBefore = 30.0F
            chunkImage.SpacingAfter = 10.0F
            chunkImage.Alignment = Element.ALIGN_CENTER
            ' An image given an absolute position is drawn at that spot on the current page and
            ' does not push the flowing content down.
            chunkImage.SetAbsolutePosition(left1, top1)
            doc.Add(chunkImage)


            ' Each AddCell on this one-column table starts a new row, so the title, tagline and
            ' salutation stack vertically in the order they are added.
            Dim table_first = New PdfPTable(1)
            Dim cell_first As PdfPCell = Nothing
            ' 595 minus 60 of margins minus 50 gives 485 points. LockedWidth is what makes
            ' TotalWidth apply instead of the default percentage width. Most tables below use the
            ' same formula.
            table_first.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table_first.LockedWidth = True
            ' The title cell keeps its top, left and right borders. With the next two cells, this
            ' forms a single outline around the grey box.
            cell_first = New PdfPCell(New Phrase(New Chunk("OBTERO Obnenor Retirement Income Solution", fontTheadTitle)))
            cell_first.PaddingLeft = 5
            ' A value of 1 means centre. Elsewhere 0 is left, 2 is right and 3 is justified, for
            ' both cell HorizontalAlignment and Paragraph.Alignment.
            cell_first.HorizontalAlignment = 1
            ' The same grey is written out as a literal in each shaded heading cell, so a colour
            ' change has to be made at every one of them.
            cell_first.BackgroundColor = New BaseColor(192, 192, 192)
            ' Inner borders are removed on the three stacked cells so the title, tagline and
            ' salutation read as one grey box.
            cell_first.BorderWidthBottom = 0
            table_first.AddCell(cell_first)
            cell_first = New PdfPCell(New Phrase(New Chunk("it's like your income never stops", fontFooter7)))
            cell_first.PaddingLeft = 5
            cell_first.HorizontalAlignment = 1
            cell_first.BackgroundColor = New BaseColor(192, 192, 192)
            cell_first.BorderWidthBottom = 0
            ' The tagline cell drops both its top and bottom borders, leaving only the side
            ' borders, so it joins the title and salutation cells into one box.
            cell_first.BorderWidthTop = 0
            table_first.AddCell(cell_first)
            cell_first = New PdfPCell(New Phrase(New Chunk("Presentation for " + gen, fontThead)))
            cell_first.PaddingLeft = 5
            cell_first.HorizontalAlignment = 1
            cell_first.VerticalAlignment = 0
            cell_first.BackgroundColor = New BaseColor(192, 192, 192)
            ' The salutation cell keeps its bottom border, which closes the box that the title
            ' cell opened at the top.
            cell_first.BorderWidthTop = 0
            table_first.AddCell(cell_first)
            table_first.SpacingAfter = 10
            table_first.SpacingBefore = 10
            doc.Add(table_first)

            ' gen starts the sentence, so the first words are the Mr./Ms. prefix and first name
            ' followed by a comma. The trailing vbCrLf adds an empty line before the next
            ' paragraph.
            para = New Paragraph(gen + ", a comfortable retirement life is one of the most important goals of your life and requires disciplined financial planning. Ordinary savings can get frittered away due to unforeseen expenses. So you need a retirement solution which will help you build a retirement corpus, provide you and your spouse regular income and help you to leave a legacy for your child." + vbCrLf, fontTheadA)
            para.Alignment = 3
            ' Indents of 20 points left and 25 right narrow the text to 535 - 45 = 490 points.
            ' Most paragraphs repeat this pair so their edges line up.
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            ' A doubled quotation mark inside a VB string literal prints as a single double-quote
            ' character, so the solution name appears in quotes in the PDF.
            para = New Paragraph("Keeping this in mind, we have designed ""OBTERO Obnenor Retirement Income Solution"" for you to get regular income for yourself and your spouse for whole of life along with leaving a corpus for your child. This solution is a combination of OBTERO Talnerix Guaranteed Savings Insurance Plan ( a non linked insurance plan) and OBTERO Talnerix Immediate Annuity plan (a non linked insurance plan). OBTERO Obnenor Retirement Income Solution offers the following benefits:", fontTheadA)
            para.Alignment = 3
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            ' The investment-phase graphic below is placed at fixed coordinates on the page
            ' started here.
            doc.NewPage()


            ' The two vbCrLf after the sentence leave an empty line before the "Investment Phase:"
            ' heading.
            para = New Paragraph("This solution works in two phases:" + vbCrLf + vbCrLf, fontTheadA)
            para.Alignment = 0
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            ' fontTheadANI is 9-point bold underlined. It marks the two phase headings, this one
            ' and "Income Phase:" further down.
            para = New Paragraph("Investment Phase:", fontTheadANI)
            para.Alignment = 0
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            para = New Paragraph("In this phase, you will purchase an OBTERO Talnerix Guaranteed Savings Insurance Plan.", fontTheadA)
            para.Alignment = 0
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)


            ' A heading spans both columns, then one row gives the payment period and the modal
            ' premium with its mode, e.g. "Year 1 to 10" and "Rs.25000/- p.a.".
            Dim table3 = New PdfPTable(2)
            Dim cell3 As PdfPCell = Nothing
            ' No SetWidths call follows, so the two columns share the 485 points equally, about
            ' 242.5 points each.
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True
            cell3 = New PdfPCell(New Phrase(New Chunk("Premiums payable", fontTheadA)))
            ' Colspan 2 makes the heading fill the whole first row, so the next two cells form the
            ' second row on their own.
            cell3.Colspan = 2
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.BackgroundColor = New BaseColor(192, 192, 192)

            table3.AddCell(cell3)
            ' The range always begins at year 1, as the literal shows, and ends at
            ' PremiumPaymentTerm. A PremiumPaymentTerm of 10 gives "Year 1 to 10".
            cell3 = New PdfPCell(New Phrase(New Chunk("Year 1 to " + dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' BasePremium is printed through ToString with no number format. Grouping separators
            ' or decimals appear only if the stored value itself produces them.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("BasePremium").ToString() + "/-" + annotation, fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            table3.SpacingBefore = 15
            table3.SpacingAfter = 15
            doc.Add(table3)


            ' The A1 graphic sits at (50, 560). The ColumnText labels that follow are offsets from
            ' this point so that they line up with the graphic.
            left1 = 50
            top1 = 560
            ' A1.jpg uses the same scaling, so with top1 at 560 it covers y 560 to at most 703.
            ' Its labels, at top1 + 28 through top1 + 121 (y 588 to 681), fall inside that band.
            Dim chunkImage2 As Image = Image.GetInstance(imagepath + "A1.jpg")
            chunkImage2.ScaleToFit(500, 143)
            chunkImage2.SpacingBefore = 30.0F
            chunkImage2.SpacingAfter = 10.0F
            chunkImage2.Alignment = Element.ALIGN_CENTER
            chunkImage2.SetAbsolutePosition(left1, top1)
            ' This graphic and its labels are drawn on the page opened by the NewPage call before
            ' the phase text.
            doc.Add(chunkImage2)

            Dim myColumnText6 As ColumnText
            ' Each label is written straight onto the writer's direct content and takes no part in
            ' the document flow. The text cursor stays where it was, so later paragraphs would
            ' print over the graphic unless spacing is added.
            myColumnText6 = New ColumnText(canvas)
            myColumnText6 = New ColumnText(canvas)
            ' In SetSimpleColumn the second and fourth numbers are the column's two vertical
            ' edges, and iText takes the lower and the higher of them. This column runs from y 36
            ' up to top1 + 113 = 673, and x runs from 85 to 530. The label is written downward
            ' from that upper edge with 8-point leading.
            myColumnText6.SetSimpleColumn(New Phrase(New Chunk("Pay premium of Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("BasePremium").ToString() + annotation, fontTheadA)), left1 + 35, top1 + 113, 530, 36, 8, 5)
            ' Go lays the phrase into the column and draws it on canvas at once. The label lands
            ' on the page that is current at this moment.
            myColumnText6.Go()

            Dim myColumnText7 As ColumnText
            myColumnText7 = New ColumnText(canvas)
            myColumnText7 = New ColumnText(canvas)
            ' This label's upper edge is top1 + 103 = 663, 10 points under the premium label at
            ' 673, and it starts at x 93. " for N years" therefore reads as the second line of the
            ' premium text. A PremiumPaymentTerm of 10 prints " for 10 years".
            myColumnText7.SetSimpleColumn(New Phrase(New Chunk(" for " + dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString() + " years", fontTheadA)), left1 + 43, top1 + 103, 530, 36, 8, 5)
            myColumnText7.Go()

            Dim myColumnText9 As ColumnText
            myColumnText9 = New ColumnText(canvas)
            myColumnText9 = New ColumnText(canvas)
            ' The starting-age label sits at (60, 597). It is the leftmost of the three age labels
            ' that share the height top1 + 37.
            myColumnText9.SetSimpleColumn(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString() + " years", fontTheadA)), left1 + 10, top1 + 37, 530, 36, 8, 5)
            myColumnText9.Go()

            Dim myColumnText10 As ColumnText
            myColumnText10 = New ColumnText(canvas)
            myColumnText10 = New ColumnText(canvas)
            ' This is the age at the end of premium payment: Age 35 with PremiumPaymentTerm 10
            ' prints "45 years". The two values are added as integers before & joins the text,
            ' because + binds tighter than &.
            myColumnText10.SetSimpleColumn(New Phrase(New Chunk(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString()) + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString()) & " years", fontTheadA)), left1 + 180, top1 + 37, 530, 36, 8, 5)
            ' Labels 9, 10 and 11 sit at x 60, 230 and 440 on one line. From left to right they
            ' show the current age, the age when premiums end and the age at maturity.
            myColumnText10.Go()

            Dim myColumnText11 As ColumnText
            myColumnText11 = New ColumnText(canvas)
            myColumnText11 = New ColumnText(canvas)
            ' This is the age at maturity: Age 35 plus Term 15 prints "50 years".
            myColumnText11.SetSimpleColumn(New Phrase(New Chunk(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString()) + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString()) & " years", fontTheadA)), left1 + 390, top1 + 37, 530, 36, 8, 5)
            ' Term must be a whole number here as well. A blank Term makes Convert.ToInt32 throw a
            ' FormatException inside the Try, and the Finally then closes the partly built
            ' document.
            myColumnText11.Go()

            ' Throughout this method, fields ending in 10 are shown as the 8% scenario and fields
            ' ending in 6 as the 6% scenario. Keep that pairing when adding or moving fields.
            Dim textForColumn5 As String = "Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString() + "@ 8% ARR*"
            Dim myColumnText5 As ColumnText
            myColumnText5 = New ColumnText(canvas)
            ' The 8% amount is drawn at (400, 681) and the 6% amount 10 points lower, at (400,
            ' 671), so the higher-rate figure is the upper of the two lines.
            myColumnText5.SetSimpleColumn(New Phrase(New Chunk(textForColumn5, fontTheadA)), left1 + 350, top1 + 121, 530, 36, 8, 5)
            myColumnText5.Go()

            Dim textForColumn4 As String = "Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity6").ToString() + "@ 6% ARR*"
            Dim myColumnText4 As ColumnText
            myColumnText4 = New ColumnText(canvas)
            ' From x 400 to 530 the column is 130 points wide. A long amount plus "@ 6% ARR*"
            ' wraps within that width and continues downward.
            myColumnText4.SetSimpleColumn(New Phrase(New Chunk(textForColumn4, fontTheadA)), left1 + 350, top1 + 111, 530, 36, 8, 5)
            myColumnText4.Go()

            Dim myColumnText3 As ColumnText
            myColumnText3 = New ColumnText(canvas)
            Dim myphrase1 As New Phrase
            ' The phrase is built from separate chunks so the "1" marker can take its own 6-point
            ' font and rise while the words around it stay at 9 points.
            Dim myChunck1 As Chunk = New Chunk("Maturity benefit", fontTheadA)
            myphrase1.Add(myChunck1)
            ' SetTextRise lifts the small "1" as a footnote marker for the note starting "1 If
            ' your policy offers". The raised "2" in the benefits table refers to the annuity note
            ' starting "2 The annuity amount".
            myChunck1 = New Chunk("1", fontContentUN).SetTextRise(2)
            myphrase1.Add(myChunck1)
            myChunck1 = New Chunk(" to be", fontTheadA)
            myphrase1.Add(myChunck1)
            ' This label starts at (310, 598), one point above the age labels. "paid after N
            ' years" follows 10 points lower, at (317, 588).
            myColumnText3.SetSimpleColumn(myphrase1, left1 + 260, top1 + 38, 530, 36, 8, 5)
            myColumnText3.Go()

            ' With Term 15 the text reads "paid after 15 years", the second line under "Maturity
            ' benefit to be".
            Dim textForColumn As String = "paid after " + dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString() + " years"
            Dim myColumnText2 As ColumnText
            myColumnText2 = New ColumnText(canvas)
            myColumnText2.SetSimpleColumn(New Phrase(New Chunk(textForColumn, fontTheadA)), left1 + 267, top1 + 28, 530, 36, 8, 5)
            myColumnText2.Go()

            ' Nine line feeds move the document flow below the A1 graphic and its labels, which
            ' the flow does not account for. Changing the graphic's height or position means
            ' retuning this count.
            para = New Paragraph(vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf + vbLf, fontTheadA)
            doc.Add(para)

            ' This note explains the asterisks printed after "ARR" in the two maturity labels on
            ' the A1 graphic.
            para = New Paragraph(vbCrLf + "*ARR stands for assumed rate of return. " + vbCrLf, fontContentUN)
            para.Alignment = 0
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)


            ' The leading vbLf adds an empty line above the heading inside the same paragraph.
            para = New Paragraph(vbLf + "Income Phase:", fontTheadANI)
            para.Alignment = 0
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            para = New Paragraph("In this phase, you have the option to use the maturity payout of OBTERO Talnerix Guaranteed Savings Insurance Plan to purchase OBTERO Talnerix Immediate Annuity with ""Joint Life, Last Survivor with Return of Premium"" annuity option. ", fontTheadA)
            para.Alignment = 0
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            ' The table has four columns: a heading across all four, four column headings, then
            ' one row per rate. PdfPTable does not render a row that has fewer cells than columns,
            ' so every row here must add exactly four cells.
            table3 = New PdfPTable(4)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True
            ' Row one is this heading across all four columns. Row two is the four column headings
            ' that follow, ending with the lump-sum heading.
            cell3 = New PdfPCell(New Phrase(New Chunk("Benefits", fontTheadA)))
            cell3.Colspan = 4
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.BackgroundColor = New BaseColor(192, 192, 192)
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Assumed rate of return", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Maturity benefit of OBTERO Talnerix Guaranteed Savings Insurance Plan to be used to purchase OBTERO Talnerix Immediate Annuity", fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            Dim myphrase As New Phrase

            ' The third heading is built from three chunks: "Annual income", a raised 6-point "2"
            ' pointing to the annuity note, and a new line starting "from year".
            Dim myChunck As Chunk = New Chunk("Annual income", fontTheadA)
            myphrase.Add(myChunck)

            myChunck = New Chunk("2", fontContentUN).SetTextRise(2)

            myphrase.Add(myChunck)


            ' Income starts the year after maturity, so Term 15 gives "from year 16". Term must
            ' convert to Int32 or this throws inside the Try.
            myChunck = New Chunk(vbCrLf + "from year " + (Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Term")) + 1).ToString(), fontTheadA)

            myphrase.Add(myChunck)

            ' A PdfPCell built from a Phrase keeps each chunk's own font and rise, so the raised
            ' marker survives inside the cell.
            cell3 = New PdfPCell(myphrase)
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            ' The lump-sum column repeats the maturity benefit, which is also the amount used to
            ' buy the return-of-premium annuity.
            cell3 = New PdfPCell(New Phrase(New Chunk("Lump sum payout to nominee on death of the last surviving partner", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            ' Each rate row adds four cells in column order: rate label, maturity benefit, annual
            ' annuity income, lump sum. The 8% row reads the fields ending in 10 and the Annuity10
            ' table.
            cell3 = New PdfPCell(New Phrase(New Chunk("8%", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            ' Only row 0 of Annuity10 is read, so any further rows in that table do not appear
            ' anywhere in the document.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            ' The 6% row mirrors the 8% row, using the fields ending in 6 and the Annuity6 table.
            cell3 = New PdfPCell(New Phrase(New Chunk("6%", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity6").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("Annuity6").Rows(0)("AnnuityAmount").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity6").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            table3.SpacingBefore = 15
            table3.SpacingAfter = 15
            doc.Add(table3)
            left1 = 50
            ' The A2 graphic sits at (50, 250); its labels below use the same offset scheme as the
            ' A1 labels.
            top1 = 250
            Dim chunkImage3 As Image = Image.GetInstance(imagepath + "A2.jpg")
            ' With top1 at 250 and a height of at most 143, A2 covers y 250 to at most 393. Its
            ' labels sit at top1 + 25 to top1 + 130, that is y 275 to 380.
            chunkImage3.ScaleToFit(500, 143)
            chunkImage3.SpacingBefore = 30.0F
            chunkImage3.SpacingAfter = 10.0F
            chunkImage3.Alignment = Element.ALIGN_CENTER
            chunkImage3.SetAbsolutePosition(left1, top1)
            ' Like A1, this graphic is drawn on whichever page is current when it is added,
            ' independent of where the flowing text has reached.
            doc.Add(chunkImage3)

            Dim myColumnText13 As ColumnText
            myColumnText13 = New ColumnText(canvas)
            ' The annuity income labels always say " p.a.", not the premium-mode annotation,
            ' because AnnuityAmount is shown as annual income.
            myColumnText13.SetSimpleColumn(New Phrase(New Chunk("Income of Rs. " + dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString() + " p.a." + vbCrLf + "for you and spouse ", fontTbody7)), left1 + 32, top1 + 130, 530, 36, 8, 5)
            myColumnText13.Go()

            Dim myColumnText16 As ColumnText
            myColumnText16 = New ColumnText(canvas)
            ' The second income label repeats the same Annuity10 amount 171 points to the right,
            ' at x 253, with text saying it continues for the spouse.
            myColumnText16.SetSimpleColumn(New Phrase(New Chunk("Income of Rs. " + dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString() + " p.a." + vbCrLf + "will continue for your spouse", fontTbody7)), left1 + 203, top1 + 130, 530, 36, 8, 5)
            myColumnText16.Go()

            Dim myColumnText12 As ColumnText
            myColumnText12 = New ColumnText(canvas)
            ' The nominee amount is the 8% maturity benefit, the same sum shown as the lump-sum
            ' annuity premium below. Only the 8% figures appear on this graphic.
            myColumnText12.SetSimpleColumn(New Phrase(New Chunk("Nominee gets lump sum of Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTbody7)), left1 + 410, top1 + 130, 530, 36, 8, 5)
            myColumnText12.Go()

            Dim myColumnText17 As ColumnText
            myColumnText17 = New ColumnText(canvas)
            myColumnText17.SetSimpleColumn(New Phrase(New Chunk("Lump sum premium of" + vbCrLf + "Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTbody7)), left1 + 28, top1 + 30, 530, 36, 8, 5)
            myColumnText17.Go()

            Dim myColumnText15 As ColumnText
            myColumnText15 = New ColumnText(canvas)
            ' The two death-event labels sit at x 232 and x 438, at heights 277 and 275. They are
            ' single short lines within their columns.
            myColumnText15.SetSimpleColumn(New Phrase(New Chunk("Death of policy holder", fontTbody7)), left1 + 182, top1 + 27, 530, 36, 8, 5)
            myColumnText15.Go()

            Dim myColumnText14 As ColumnText
            myColumnText14 = New ColumnText(canvas)
            myColumnText14.SetSimpleColumn(New Phrase(New Chunk("Death of spouse", fontTbody7)), left1 + 388, top1 + 25, 530, 36, 8, 5)
            myColumnText14.Go()


            ' The graphic labels do not move this paragraph. It follows the benefits table in the
            ' flow and is pushed down only by its own SpacingBefore.
            para = New Paragraph("* Guranteed benefits are available only if all premiums are paid as per the premium paying term and the policy is in-force till the completion of entire policy term opted", fontFooter6)
            para.Alignment = 3
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            ' These 130 points of space before the note move the flow below the A2 graphic. Like
            ' the labels, that graphic does not move the flow itself.
            para.SpacingBefore = 130
            doc.Add(para)

            para = New Paragraph("1 If your policy offers guaranteed returns, then these will be clearly marked 'guaranteed' in the Benefit Illustration. Since your policy offers variable returns, the given illustration shows two different rates  of assumed future investment returns. The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance.", fontContentUN)
            para.Alignment = 3
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            ' The spouse's age keeps the age gap from AnnuityDetails and applies it to the current
            ' age in PremiumSummary. For example, AnnuityDetails Age 60 and SpouseAge 57 give a
            ' gap of 3, so with PremiumSummary Age 35 the spouse is shown as 32. A spouse older
            ' than the policyholder gives a negative gap and so a higher age.
            Dim diff_Age As Integer = Convert.ToInt32(dsEBI.Tables("AnnuityDetails").Rows(0)("Age").ToString()) - Convert.ToInt32(dsEBI.Tables("AnnuityDetails").Rows(0)("SpouseAge").ToString())

            ' Every age here passes through ToString and Convert.ToInt32. A value such as "35.5"
            ' or a blank cell throws a FormatException inside the Try.
            diff_Age = Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString()) - diff_Age
            ' The date is the generation date. In a custom .NET format string "/" is replaced by
            ' the current culture's date separator, so the printed separator follows the machine's
            ' culture.
            para = New Paragraph("2 The annuity amount is calculated as per the annuity rate applicable as on " + DateTime.Now.ToString("dd/MM/yyyy") + ". The annuity amounts are calculated assuming your and your spouse’s current age to be " + dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString() + " years and " + diff_Age.ToString() + " years. Annuity rate not guaranteed and hence are subject to change from time to time. Your actual annuity amount will depend on the prevailing annuity rates at the time of purchase of OBTERO Talnerix Immediate Annuity plan. Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.", fontContentUN)
            ' The date and both ages sit in the middle of the sentence, so they print in the same
            ' 6-point note font.
            para.Alignment = 3
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            'table defining the foot note terms
            table3 = New PdfPTable(2)
            cell3 = Nothing
            ' The footnote table takes the same 485-point width, which SetWidths then splits into
            ' a narrow bullet column and a wide text column.
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True

            ' SetWidths takes relative widths scaled to the 485-point total, so 15 and 455 give
            ' about 15.5 and 469.5 points.
            Dim widths As Single() = New Single(1) {}

            widths(0) = 15
            widths(1) = 455

            Dim widths1 As Single() = widths
            table3.SetWidths(widths1)
            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadAN)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            ' Border = 0 removes all four borders, so the bullet rows read as a plain list rather
            ' than a grid.
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("For the purpose of illustration, we have combined the premiums payable and benefits that you may receive under each plan of this solution. These products are also available without combination.", fontTheadAN)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadAN)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("To know the details of this solution, please go through the ""Terms and conditions"" mentioned in the ""Customer Declaration"" section and benefit illustration of individual products as provided to you.", fontTheadAN)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            ' Only SpacingBefore is set, which leaves 25 points above the list. The page break
            ' comes directly after it.
            table3.SpacingBefore = 25
            doc.Add(table3)
            doc.NewPage()

            ' This one-column table serves as the grey heading bar of the illustration page.
            table3 = New PdfPTable(1)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True
            Dim heading As String = "Solution benefit illustration"
            cell3 = New PdfPCell(New Phrase(New Chunk(heading, fontTheadF)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.BackgroundColor = New BaseColor(192, 192, 192)
            table3.AddCell(cell3)
            table3.SpacingAfter = 10

            doc.Add(table3)

            ' This repeats the premium table from the investment-phase page; keep the two in step
            ' when changing either.
            table3 = New PdfPTable(2)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True
            cell3 = New PdfPCell(New Phrase(New Chunk("Premiums payable", fontTheadA)))
            cell3.Colspan = 2
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.BackgroundColor = New BaseColor(192, 192, 192)

            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Year 1 to " + dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs." + dsEBI.Tables("PremiumSummary").Rows(0)("BasePremium").ToString() + "/-" + annotation, fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            table3.SpacingBefore = 15
            table3.SpacingAfter = 15
            doc.Add(table3)

            ' This has the same layout and cell order as the benefits table on the earlier page,
            ' filled row by row, four cells per row.
            table3 = New PdfPTable(4)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True
            cell3 = New PdfPCell(New Phrase(New Chunk("Benefits", fontTheadA)))
            cell3.Colspan = 4
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.BackgroundColor = New BaseColor(192, 192, 192)
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Assumed rate of return", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Maturity benefit of OBTERO Talnerix Guaranteed Savings Insurance Plan at the end of year" + dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' Here the 1 is added to the stored Term before Convert.ToInt32 runs, whereas the
            ' first benefits table converts first. For a whole-number Term such as 15, both give
            ' 16.
            cell3 = New PdfPCell(New Phrase(New Chunk("Annual income2 from year " + Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Term") + 1).ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Lump sum payout to nominee on death of the last surviving partner", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' The two rate rows repeat the first benefits table's pattern: rate label, maturity
            ' benefit, annuity income, lump sum.
            cell3 = New PdfPCell(New Phrase(New Chunk("8%", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("6%", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity6").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("Annuity6").Rows(0)("AnnuityAmount").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity6").ToString(), fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            table3.SpacingBefore = 15
            table3.SpacingAfter = 15
            doc.Add(table3)


            ' This table has ten columns. Header row one holds Year, Age, Annual Premium and
            ' Guaranteed death benefit, then 6% and 8% each spanning three columns. Row two holds
            ' four blank cells under the first four headings, then three sub-headings per rate.
            ' Each data row adds ten cells in the same order. The width is 595 - (70 + 60) = 465
            ' points.
            Dim pdfTable As New PdfPTable(10)
            Dim cell3x8 As PdfPCell = Nothing
            ' There are 20 points above this table and 30 below, separating it from the benefits
            ' table and from the annuity note that follows.
            pdfTable.SpacingBefore = 20.0F
            pdfTable.SpacingAfter = 30.0F
            pdfTable.TotalWidth = doc.PageSize.Width - (70 + doc.LeftMargin + doc.RightMargin)
            pdfTable.LockedWidth = True
            ' HorizontalAlignment 1 centres the 465-point table inside the 535-point text width,
            ' leaving 35 points on each side.
            pdfTable.HorizontalAlignment = 1
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Year", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Age", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Annual Premium", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Guaranteed death benefit", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Assumed rate of return of 6%", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            cell3x8.Colspan = 3
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Assumed rate of return of 8%", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            cell3x8.Colspan = 3
            pdfTable.AddCell(cell3x8)
            ' These four empty cells fill row two under Year, Age, Annual Premium and Guaranteed
            ' death benefit. Removing one would shift every sub-heading one column to the left.
            cell3x8 = New PdfPCell(New Phrase(New Chunk("", fontTheadA)))
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("", fontTheadA)))
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("", fontTheadA)))
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("", fontTheadA)))
            pdfTable.AddCell(cell3x8)
            ' Within each rate group the sub-headings run death benefit, surrender value, annual
            ' income. The loop adds the matching fields in that same order.
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Estimated Death benefit through OBTERO Talnerix Immediate Annuity", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Estimated surrender value", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Annual income through OBTERO Talnerix Immediate Annuity", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Estimated Death benefit through OBTERO Talnerix Immediate Annuity", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Estimated surrender value", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)
            cell3x8 = New PdfPCell(New Phrase(New Chunk("Annual income through OBTERO Talnerix Immediate Annuity", fontTheadANB)))
            cell3x8.HorizontalAlignment = 1
            pdfTable.AddCell(cell3x8)

            ' i is shared by this loop and the thirteen-column loop further down. Each For starts
            ' it again at 0.
            Dim i As Integer
            ' Row 0 of ComboInvestmentReturn has already been read for the age before the Try, so
            ' this loop is only reached with at least one row.
            For i = 0 To dsEBI.Tables("ComboInvestmentReturn").Rows.Count - 1
                Dim rowForFont As Font = Nothing
                ' Only the last row is bold, so the final year stands out; with a single row, that
                ' row is bold.
                If i = dsEBI.Tables("ComboInvestmentReturn").Rows.Count - 1 Then
                    rowForFont = fontTheadANB
                Else
                    rowForFont = fontTheadAN
                End If
                ' Year and age come from the same ComboInvestmentReturn row as the figures, so the
                ' table shows exactly the policy years that table holds.
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("PolicyYear").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("Age").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                ' The third column reads AnnualPremium for the row. The fourth reads DeathBenefit
                ' under the guaranteed death benefit heading.
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("AnnualPremium").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("DeathBenefit").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                ' The 6% group reads the three fields ending in 6, in sub-heading order: death
                ' benefit, surrender value, annual income.
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("GuarantedDeathBenefit6").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("EstimatedSurrendervalue6").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("AnnualIncome6").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                ' The 8% group repeats that pattern with the fields ending in 10, keeping the 6%
                ' group on the left.
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("GuarantedDeathBenefit10").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("EstimatedSurrendervalue10").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
                cell3x8 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("ComboInvestmentReturn").Rows(i)("AnnualIncome10").ToString(), rowForFont)))
                cell3x8.HorizontalAlignment = 1
                pdfTable.AddCell(cell3x8)
            Next

            ' When the rows run past the page bottom, PdfPTable continues on the next page.
            ' HeaderRows is not set, so the two heading rows appear only at the start of the
            ' table.
            doc.Add(pdfTable)

            ' This repeats the annuity note with the same derived spouse age and generation date.
            para = New Paragraph("* The annuity amount is calculated as per the annuity rate applicable as on " + DateTime.Now.ToString("dd/MM/yyyy") + ". The annuity amounts are calculated assuming your and your spouse's current age to be " + dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString() + " years and " + diff_Age.ToString() + "  years. Annuity rate not guaranteed and hence are subject to change from time to time. Your actual annuity amount will depend on the prevailing annuity rates at the time of purchase of OBTERO Talnerix Immediate Annuity plan. Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws. Since your policy offers variable returns, the given illustration shows two different rates of assumed future investment returns. The returns shown above are not guaranteed and they are not the upper or lower limits of what you might get back, as the maturity value of your policy depends on a number of factors including future investment performance. The above information must be read in conjunction with the sales brochures and policy documents.", fontContentUN)
            para.Alignment = 3
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)

            ' This closing line is centred and set in the 8-point bold underlined face, which sets
            ' it apart from the 6-point notes above.
            para = New Paragraph("To know the details of each plan of this combination solution, please go through the benefit illustration of individual products as provided to you.", fontTbodyNormal)
            para.Alignment = 1
            para.IndentationLeft = 20.0F
            para.IndentationRight = 25.0F
            doc.Add(para)
            doc.NewPage()

            table3 = New PdfPTable(1)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True
            cell3 = New PdfPCell(New Phrase(New Chunk("OBTERO Obnenor Retirement Income Solution", fontTheadUN)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            ' All four borders are zeroed one by one, so the heading prints as plain centred text
            ' with no box.
            cell3.BorderWidthBottom = 0
            cell3.BorderWidthTop = 0
            cell3.BorderWidthLeft = 0
            cell3.BorderWidthRight = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(" Customer declaration for Presentation for " + gen, fontFooter9)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.VerticalAlignment = 0
            cell3.BorderWidthBottom = 0
            cell3.BorderWidthTop = 0
            cell3.BorderWidthLeft = 0
            cell3.BorderWidthRight = 0
            table3.AddCell(cell3)
            table3.SpacingAfter = 10
            table3.SpacingBefore = 10
            doc.Add(table3)

            'customer declaration table starts
            table3 = New PdfPTable(7)
            cell3 = Nothing
            ' HorizontalAlignment 1 centres the 428-point table, leaving about 53.5 points on each
            ' side.
            table3.HorizontalAlignment = 1
            ' The seven header cells set no alignment and keep the cell default. The data cells
            ' below are centred, except the product name.
            cell3 = New PdfPCell(New Phrase(New Chunk("Product name", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Policy term", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Premium payment mode", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Premium payment term", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Modal premium", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Annual premium", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Sum Assured", fontTheadA)))
            table3.AddCell(cell3)

            'real data
            cell3 = New PdfPCell(New Phrase(New Chunk("OBTERO Talnerix Guaranteed Savings Insurance Plan", fontTheadA)))
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' ModeOfPayment is shown as stored, not upper-cased as in the check at the top.
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' Modal premium reads BasePremium, the amount shown in the premium tables. The next
            ' column reads AnnualPremium.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("BasePremium").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' The Sum Assured column reads DeathBenefit, the same field the product and benefit
            ' summaries print as Sum Assured.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            table3.SpacingAfter = 30
            table3.SpacingBefore = 30
            doc.Add(table3)
            ' Term ends the sentence, so Term 15 prints "that is after 15 years.".
            para = New Paragraph("OBTERO Talnerix Immediate Annuity to be purchased at the maturity of the OBTERO Talnerix Guarantee Savings Insurance Plan, that is after " + dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString() + " years.", fontFooter1BNI)
            doc.Add(para)

            ' The three columns are bullet, sub-bullet and text, at 20, 20 and 450 relative parts
            ' of 485 points. Top-level points put the bullet in column one and span the text over
            ' two columns. Sub-points leave column one blank, put "o" in column two and the text
            ' in column three. Every row must fill all three columns.
            table3 = New PdfPTable(3)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True

            Dim widths2 As Integer() = New Integer(2) {}

            ' On the 485-point width these relative widths give about 19.8, 19.8 and 445.4 points,
            ' because the three add up to 490.
            widths2(0) = 20
            widths2(1) = 20
            widths2(2) = 450
            Dim widths3 As Integer() = widths2
            table3.SetWidths(widths3)

            ' Colspan 3 makes this lead-in line fill a whole row on its own, above the first
            ' bullet.
            cell3 = New PdfPCell(New Phrase(New Chunk("I understand that:", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            cell3.Colspan = 3
            table3.AddCell(cell3)

            ' A top-level point is a bullet cell plus one text cell with Colspan 2, which together
            ' fill the three columns of a row.
            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("This combination solution comprises of set of policies across one or more products of the company. I have been made aware that these products are also available individually with the Company and it is not mandatory for me to apply for this combination only.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.Colspan = 2
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)


            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("This is not a product brochure. I have separately gone through the product brochure of OBTERO Talnerix Guaranteed Savings Insurance Plan (UIN:105N114V02) and OBTERO Talnerix Immediate Annuity (UIN: 105N009V02) provided to me and have taken the decision to opt for this combination solution after having fully understood the risk factors, product terms and conditions as briefly indicated below:", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.Colspan = 2
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            ' A sub-point row is a blank cell, an "o" cell and a text cell, one per column.
            ' Dropping the blank cell would move the marker into the bullet column.
            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("o", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)

            Dim regularAdd As String = ""

            ' g holds the one sub-point listed under the brochure bullet.
            Dim g As String = "OBTERO Talnerix Guaranteed Savings Insurance Plan: Regular Additions, Maturity Additions, premium discontinuation, Surrender, policy revival. etc."
            cell3 = New PdfPCell(New Phrase(New Chunk(g, fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Tax benefits on premiums paid and benefits received will be applicable as per the prevailing tax laws.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            cell3.Colspan = 2
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            ' The other bullet texts are left-aligned, but this one is justified.
            cell3 = New PdfPCell(New Phrase(New Chunk("For the purpose of illustrations, the Company has assumed 6% and 8% as the rates of investment returns. The returns shown in the illustration are not guaranteed and they are not the upper or lower limits of what I might get back, as the value of my policy depends on a number of factors including future investment performance.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 3
            cell3.Border = 0
            cell3.Colspan = 2
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("The benefit of this combination solution shall become payable only if I continue to pay premiums for the entire policy term / premium payment term, as the case may be.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            cell3.Colspan = 2
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            ' This bullet introduces the three "o" sub-points that follow, which list its
            ' conditions.
            cell3 = New PdfPCell(New Phrase(New Chunk("The regular income benefit through OBTERO Talnerix Immediate Annuity plan will be applicable subject to the following conditions.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.Colspan = 2
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("o", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("It shall be my sole responsibility to approach the Company after maturity of OBTERO Talnerix Guaranteed Savings Insurance Plan and utilize its maturity benefit to purchase OBTERO Talnerix Immediate Annuity or any other similar product as may be available with the Company at that point of time.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("o", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Annuity rates are not guaranteed and hence are subject to change from time to time. The actual annuity amount will depend on the prevailing annuity rates at the time of purchase of OBTERO Talnerix Immediate Annuity plan.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("o", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("I shall have the flexibility to choose any of the annuity options offered by the Company at the time of vesting of the product.", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("•", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 1
            cell3.Border = 0
            table3.AddCell(cell3)

            ' This final bullet closes the list before the full-width declaration row.
            cell3 = New PdfPCell(New Phrase(New Chunk("The premium quoted above is only base premium. The actual premium shall comprise of base premium, extra premium, if any, rider premium, if any service tax and swachh bharat cess (if applicable), as per applicable rates. The tax laws are subject to amendments from time to time. Please refer Benefit illustration for the deatils of the actual premium amount ", fontTbody7)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            cell3.Colspan = 2
            table3.AddCell(cell3)

            ' The declaration uses fname alone, without the Mr./Ms. prefix carried in gen.
            cell3 = New PdfPCell(New Phrase(New Chunk("I, " + fname + ", hereby confirm that I have understood the combination solution features explained to me. This combination solution consists of the products detailed herein. I understand that in order to get the benefits mentioned in the (combined benefit illustration), I shall have to purchase OBTERO Talnerix Immediate Annuity or similar product separately, subject to availability, at a future date.", fontTheadA)))
            cell3.PaddingLeft = 5
            cell3.HorizontalAlignment = 3
            cell3.Border = 0
            ' Colspan 3 lets the declaration sentence run across the whole table width under the
            ' bullets.
            cell3.Colspan = 3
            table3.AddCell(cell3)


            doc.Add(table3)
            'customer declaration table ends


            table3 = New PdfPTable(2)
            cell3 = Nothing
            table3.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin + 50)
            table3.LockedWidth = True

            ' Row one puts the date line on the left and an unlabelled signature line,
            ' right-aligned, in the second column.
            cell3 = New PdfPCell(New Phrase(New Chunk("Date : ......................", fontTheadA)))
            cell3.HorizontalAlignment = 0
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(" ......................", fontTheadA)))
            cell3.HorizontalAlignment = 2
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTheadA)))
            cell3.HorizontalAlignment = 2
            cell3.Border = 0
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Customer’s signature", fontTheadA)))
            cell3.HorizontalAlignment = 2
            cell3.Border = 0
            cell3.Colspan = 3
            table3.AddCell(cell3)
            table3.SpacingBefore = 20
            table3.SpacingAfter = 30
            doc.Add(table3)

            'Disclaimer at the foot of the page
            Dim footerDisclaimer As String
            ' The text is drawn with ColumnText in a fixed box from x 50 to 530 and y 36 to 85. It
            ' lands on whichever page is current when Go runs, which is the declaration page as
            ' long as the declaration fits on one page. Text that does not fit the box is left
            ' undrawn.
            Dim sbFooter As New StringBuilder()
            ' The whole disclaimer is one literal appended once, so the StringBuilder holds
            ' exactly that text.
            sbFooter.Append("The names of the Company, Product names or fund options do not indicate their quality or future guidance on returns. Funds do not offer guaranteed or assured returns. Investments are subject to market risk © 2012, OBTERO Obnenor Life Insurance Co. Ltd Registered Address: - Example Towers, 100 Sample Road, Sample City-400000. Reg No: - 105. Insurance is the subject matter of the solicitation. For more details on the risk factors, term and conditions please read sales brochure carefully before concluding the sale AdvtNo. H/II/506/2012-13.")
            Dim myColumnText18 As ColumnText
            myColumnText18 = New ColumnText(canvas)
            ' The box is 480 points wide and 49 points tall. With 8-point leading, that leaves
            ' room for about six lines of the 6-point text.
            myColumnText18.SetSimpleColumn(New Phrase(New Chunk(sbFooter.ToString(), fontContentUN)), 50, 85, 530, 36, 8, 12)
            myColumnText18.Go()

            'to insert new page
            doc.NewPage()


            doc.NewPage()

            ' This table has two columns at the default 80% width. The first four cells span both
            ' columns; after that, each row is a label cell and a value cell.
            table3 = New PdfPTable(2)
            cell3 = Nothing
            ' The trailing spaces in this right-aligned text keep the blank line away from the
            ' right edge.
            cell3 = New PdfPCell(New Phrase(New Chunk("Proposal No. : _________       ", fontTheadA)))
            cell3.Colspan = 2
            ' BorderWidth 0 hides the box around the proposal line, so it prints as plain
            ' right-aligned text.
            cell3.BorderWidth = 0
            cell3.HorizontalAlignment = 2
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Policy No. : _________          ", fontTheadA)))
            cell3.Colspan = 2
            cell3.HorizontalAlignment = 2
            cell3.BorderWidth = 0
            table3.AddCell(cell3)
            ' An empty borderless row puts space between the two number lines and the bordered
            ' "Product Summary" heading.
            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTblUnder)))
            cell3.Colspan = 2
            cell3.BorderWidth = 0
            table3.AddCell(cell3)
            ' This heading keeps its borders and opens the bordered grid of label and value cells.
            cell3 = New PdfPCell(New Phrase(New Chunk("Product Summary", fontTblUnder)))
            cell3.Colspan = 2
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            ' From here on, each row is a bold label cell followed by a 9-point value cell, both
            ' centred.
            cell3 = New PdfPCell(New Phrase(New Chunk("Name of the Product:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("OBTERO Talnerix Guaranteed Savings Insurance Plan", fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Unique Identification No. :", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' This identifier is a literal, not a dsEBI field. The same text appears in the
            ' brochure bullet of the customer declaration, so a change needs both places.
            cell3 = New PdfPCell(New Phrase(New Chunk("105N114V02", fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Prepared For:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' gen again supplies the Mr./Ms. prefix together with the first name.
            cell3 = New PdfPCell(New Phrase(New Chunk(gen, fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            cell3 = New PdfPCell(New Phrase(New Chunk("Age of the life assured:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' " Years" is appended to the age, the payment term and the policy term in this table.
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("Age").ToString() + " Years", fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Premium Payment Term:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString() + " Years", fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            cell3 = New PdfPCell(New Phrase(New Chunk("Policy Term:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString() + " Years", fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Mode of Premium Payment:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Sum Assured:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Installment amount:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' The instalment amount reads BasePremium, the same value used below to work out the
            ' tax per instalment.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("BasePremium").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Service tax and cesses, as applicable, per instalment payment:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            ' Tax per instalment is the base premium times GSTrate, rounded to a whole number.
            ' BasePremium 10000 gives 309. BasePremium 25000 gives 772.5, which Math.Round's
            ' default banker's rounding prints as 772. Convert.ToInt32 first rounds a fractional
            ' BasePremium to an integer, and throws if the value is not numeric.
            Dim ServiceTax As Double = Math.Round(Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("BasePremium")) * GSTrate, 0)
            ' After rounding, ServiceTax is a whole-number Double, so ToString prints it without
            ' decimals, for example "309".
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + ServiceTax.ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            cell3 = New PdfPCell(New Phrase(New Chunk("Total premium payable at inception:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' TotalFirstPremium and AnnualPremiumWithTax are printed as stored and are not
            ' recomputed from the tax figure above.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("TotalFirstPremium").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Annual premium (excl. Tax):", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            cell3 = New PdfPCell(New Phrase(New Chunk("Annual premium (incl. Tax):", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("AnnualPremiumWithTax").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)


            cell3 = New PdfPCell(New Phrase(New Chunk("Sales Channel:", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' The sales channel is the trimmed text of cmbSalesChannel at the moment the PDF is
            ' generated.
            cell3 = New PdfPCell(New Phrase(New Chunk(cmbSalesChannel.Text.Trim(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            ' Four full-width heading rows and fourteen label/value pairs fill the table with
            ' complete rows only.
            doc.Add(table3)

            para = New Paragraph(vbCrLf + vbCrLf, fontTheadA)
            doc.Add(para)
            ' Relative widths of 120, 80 and 80 over the default 428-point width give about 183,
            ' 122 and 122 points.
            table3 = New PdfPTable(3)
            cell3 = Nothing
            Dim widths21 As Integer() = New Integer(2) {}

            widths21(0) = 120
            widths21(1) = 80
            widths21(2) = 80
            Dim widths22 As Integer() = widths21
            table3.SetWidths(widths22)
            ' Row one is the heading across all three columns. Row two is a blank corner cell
            ' followed by the 6% and 8% headings.
            cell3 = New PdfPCell(New Phrase(New Chunk("Benefit Summary", fontTblUnder)))
            cell3.Colspan = 3
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk(" ", fontTblUnder)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("6%", fontTblUnder)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("8%", fontTblUnder)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)

            'sum assured
            cell3 = New PdfPCell(New Phrase(New Chunk("Sum Assured ", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' Sum Assured is the same DeathBenefit value in both rate columns.
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            ' Regular additions, maturity additions and maturity benefit follow in that order.
            ' Each reads its 6 and 10 pair from PremiumSummary row 0.
            cell3 = New PdfPCell(New Phrase(New Chunk("Estimated Regular Additions(RAs) till end of the term ", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedRegularAdditions6").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedRegularAdditions10").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Additions", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedMaturityAddition6").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedMaturityAddition10").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Benefit", fontFootFootSmall)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity6").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            cell3 = New PdfPCell(New Phrase(New Chunk("Rs. " + dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedBenefitAtMaturity10").ToString(), fontTheadA)))
            cell3.HorizontalAlignment = 1
            table3.AddCell(cell3)
            doc.Add(table3)
            ' Two empty lines separate the benefit summary from the detailed thirteen-column
            ' table.
            para = New Paragraph(vbCrLf + vbCrLf, fontTheadA)
            doc.Add(para)

            ' This table has thirteen columns and is 595 - (25 + 60) = 510 points wide. Row two
            ' holds three blank columns, then the 6% and 8% groups of five each. Row three holds
            ' Policy Year, Age and Annualised Premium, then the five 6% headings and the five 8%
            ' headings. Each data row adds 3 + 5 + 5 cells in that order.
            Dim pdfTable_6 = New PdfPTable(13)
            Dim pdfCell_6 As PdfPCell = Nothing
            pdfTable_6.TotalWidth = doc.PageSize.Width - (25 + doc.LeftMargin + doc.RightMargin)
            pdfTable_6.LockedWidth = True

            'For the header
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Detailed benefit illustration", fontTblUnder)))
            ' The title cell spans all thirteen columns and makes up row one on its own.
            pdfCell_6.Colspan = 13
            pdfCell_6.HorizontalAlignment = 1

            pdfTable_6.AddCell(pdfCell_6)

            ' This blank cell spans the three columns above Policy Year, Age and Annualised
            ' Premium in row two.
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("", fontTheadA)))
            pdfCell_6.Colspan = 3
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)

            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 6%", fontFooter1N)))
            pdfCell_6.Colspan = 5
            pdfCell_6.HorizontalAlignment = 1

            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Assumed gross interest rate of 8%", fontFooter1N)))
            pdfCell_6.Colspan = 5
            pdfCell_6.HorizontalAlignment = 1

            pdfTable_6.AddCell(pdfCell_6)


            'first scenario starts
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Policy Year", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Age", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Annualised Premium", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            ' The 6% group's five headings run: regular additions, maturity addition, guaranteed
            ' death benefit, surrender value, loan available. The loop reads its fields in that
            ' order.
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated Regular Additions", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Addition", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Guaranteed Death Benefit", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated Surrender Value", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated loan available", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)


            'for the 8% scenario
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated Regular Additions", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated Maturity Addition", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Guaranteed Death Benefit", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated Surrender Value", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)
            pdfCell_6 = New PdfPCell(New Phrase(New Chunk("Estimated loan available", fontFooter1N)))
            pdfCell_6.HorizontalAlignment = 1
            pdfTable_6.AddCell(pdfCell_6)

            ' If InvestmentReturn has no rows, the loop body never runs and the table prints with
            ' its three heading rows only. Unlike ComboInvestmentReturn, row 0 of this table is
            ' not read anywhere else.
            For i = 0 To dsEBI.Tables("InvestmentReturn").Rows.Count - 1

                ' Every data row here uses the regular 8-point face. No row is set in bold, unlike
                ' the last row of the ten-column table.
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("PolicyYear").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("Age").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("AnnualPremium").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedRegularAdditions6").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedMaturityAddition6").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("GuarantedDeathBenefit6").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedSurrendervalue6").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedLoanAvailable6").ToString(), fontTheadAN)))
                pdfCell_6.HorizontalAlignment = 1
                pdfTable_6.AddCell(pdfCell_6)

                ' The five 8% cells set no HorizontalAlignment, so they keep the cell default of
                ' left alignment, while the 6% cells are centred.
                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedRegularAdditions10").ToString(), fontTheadAN)))
                pdfTable_6.AddCell(pdfCell_6)

                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedMaturityAddition10").ToString(), fontTheadAN)))
                pdfTable_6.AddCell(pdfCell_6)

                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("GuarantedDeathBenefit10").ToString(), fontTheadAN)))
                pdfTable_6.AddCell(pdfCell_6)

                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedSurrendervalue10").ToString(), fontTheadAN)))
                pdfTable_6.AddCell(pdfCell_6)

                pdfCell_6 = New PdfPCell(New Phrase(New Chunk(dsEBI.Tables("InvestmentReturn").Rows(i)("EstimatedLoanAvailable10").ToString(), fontTheadAN)))
                pdfTable_6.AddCell(pdfCell_6)

            Next

            ' Like the ten-column table, this table splits across pages as needed, with no
            ' repeated heading rows.
            doc.Add(pdfTable_6)
            para = New Paragraph(vbCrLf, fontTheadA)
            doc.Add(para)


            ' TotalWidth 510 equals 20 + 490, so these relative widths are also the column widths
            ' in points.
            Dim main As New PdfPTable(2)
            Dim subcell As PdfPCell = Nothing
            ' 510 equals the thirteen-column table's width on A4, 595 - 85. It is written as a
            ' constant, though, so it does not follow a page-size or margin change.
            main.TotalWidth = 510
            main.LockedWidth = True
            Dim mainWidths As Integer() = New Integer(1) {}
            mainWidths(0) = 20
            mainWidths(1) = 490
            Dim widthasign As Integer() = mainWidths
            main.SetWidths(widthasign)

            ' Each note is a bullet cell followed by a justified text cell, which fills one
            ' two-column row.
            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)
            subcell = New PdfPCell(New Phrase(New Chunk("OBTERO Talnerix Guaranteed Savings Insurance Plan is only the name of the policy and does not in any way indicate the quality of the policy, its future prospects or returns. ", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("The above illustration is applicable to a standard life (from medical, life style and occupation point of view). ", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)
            subcell = New PdfPCell(New Phrase(New Chunk("The main objective of the illustration is that the client is able to understand the features of the product and the nature of benefits under different circumstances with some level of quantification.", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)
            subcell = New PdfPCell(New Phrase(New Chunk("Regular Addition (RA) once declared is guaranteed. ", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("The above amounts assume that all premiums are paid when due. Further, the above Guaranteed Death Benefit (GDB) and Surrender Values are illustrated assuming that all the instalment premiums payable in a policy year are paid and that the event occurs at the end of the policy year. The benefits payable will be lower than those illustrated above if death or surrender takes place before the end of the policy year or if all the instalment premiums payable in that policy year have not been paid.", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("The above estimated maturity benefit is based on RA every year and a Maturity Addition (MA). The rates of the RA and MA are not guaranteed and vary year on year. The rate for RA is guaranteed to be 50% of the annualised Gross Redemption Yield (GRY) of the 10-year G-Sec as at the Review Date immediately preceding the policy anniversary. The Review Date shall be the 7th of the first month of every quarter. In case the 7th is not a working day, the GRY of the next working day shall be considered for this purpose. ", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("The amounts above are indicative and are based on the age, premium term, policy term, payment frequency and sum assured chosen. This may change at a policy level based on the actual premium paid, premium payment term, policy term opted for and the age of the policy holder. ", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            subcell = New PdfPCell(New Phrase(New Chunk("•", fontFootFootSmall)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 1
            main.AddCell(subcell)
            subcell = New PdfPCell(New Phrase(New Chunk("For the purpose of illustrations we have assumed 6% and 8% as the lower and the higher rates respectively, in the calculations. These are in accordance with the guidelines issued by the Life Insurance Council and in no way signify our expectations of actual rates. The actual rate may be higher or lower than the above rates. For calculating RA, we have assumed the GRY of a 10 Year G-Sec as 6% and 8% for Scenario 1 and Scenario 2 respectively. ", fontTheadAN)))
            subcell.BorderWidth = 0
            subcell.HorizontalAlignment = 3
            main.AddCell(subcell)

            doc.Add(main)

            ' The "Disclaimers" title uses the 8-point underlined face and is not indented, so it
            ' starts at the left margin.
            para = New Paragraph("Disclaimers", fontFooter)
            doc.Add(para)

            para = New Paragraph(vbCrLf, fontTheadA)
            doc.Add(para)


            ' main2 repeats main's 20- and 490-point columns, so the numbers line up under the
            ' bullets above.
            Dim main2 As New PdfPTable(2)
            Dim subcell2 As PdfPCell = Nothing
            main2.TotalWidth = 510
            main2.LockedWidth = True
            Dim width2 As Integer() = New Integer(1) {}

            width2(0) = 20
            width2(1) = 490
            Dim widthasign2 As Integer() = width2
            main2.SetWidths(widthasign2)

            ' The numbers are literal text in the first column, so inserting a note means
            ' renumbering the later ones by hand.
            subcell2 = New PdfPCell(New Phrase(New Chunk("1.", fontFootFootSmall)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 1
            main2.AddCell(subcell2)
            subcell2 = New PdfPCell(New Phrase(New Chunk("The policy acquires a surrender value if premiums are paid for at least 3 consecutive policy years. The guaranteed surrender value will be equal to thirty five percent of all premiums paid excluding the first year premium, all extra premiums and premiums for rider benefits. The present value of accrued vested reversionary bonuses, if any, will be paid along with the guaranteed surrender value. The company, at its discretion, may also pay non-guaranteed surrender value which may be higher.", fontTheadAN)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 3
            main2.AddCell(subcell2)

            subcell2 = New PdfPCell(New Phrase(New Chunk("2.", fontFootFootSmall)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 1
            main2.AddCell(subcell2)
            subcell2 = New PdfPCell(New Phrase(New Chunk("The above information must be read in conjunction with the sales brochure and policy document.", fontTheadAN)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 3
            main2.AddCell(subcell2)

            subcell2 = New PdfPCell(New Phrase(New Chunk("3.", fontFootFootSmall)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 1
            main2.AddCell(subcell2)
            subcell2 = New PdfPCell(New Phrase(New Chunk("Tax Benefits are as per the Income Tax Act, 1961, and are subject to any amendments made thereto from time to time.", fontTheadAN)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 3
            main2.AddCell(subcell2)

            subcell2 = New PdfPCell(New Phrase(New Chunk("4.", fontFootFootSmall)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 1
            main2.AddCell(subcell2)

            subcell2 = New PdfPCell(New Phrase(New Chunk("Service tax and cesses will be charged extra as per applicable rates. Tax laws are subject to amendments from time to time. ", fontTheadAN)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 3
            main2.AddCell(subcell2)

            subcell2 = New PdfPCell(New Phrase(New Chunk("5.", fontFootFootSmall)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 1
            main2.AddCell(subcell2)
            subcell2 = New PdfPCell(New Phrase(New Chunk("For any further clarifications, please feel free to contact your advisor / FSC or e-mail us on lifeline@insurer.example", fontTheadAN)))
            subcell2.BorderWidth = 0
            subcell2.HorizontalAlignment = 3
            main2.AddCell(subcell2)
            doc.Add(main2)

            ' The single quotes inside this text are ordinary characters. Only a double quotation
            ' mark would need doubling in a VB literal.
            para = New Paragraph(vbCrLf + vbCrLf + "As required by the Life Insurance Council please note 'Some benefits are guaranteed and some benefits are variable with returns based on the future performance of your Insurer carrying on Life Insurance business. If your policy offers guaranteed returns then these will be clearly marked 'guaranteed' in the illustration table on this page. If your policy offers variable returns then the illustrations on this page will show two different rates of assumed future investment returns. These assumed rates of return are not guaranteed and they are not the upper or lower limits of what you might get back, as the value of your policy is dependant on a number of factors including future investment performance'.", fontTheadAN)
            ' This is the string form of alignment; "Justify" gives the same justified alignment
            ' as Alignment = 3 used elsewhere.
            para.SetAlignment("Justify")
            para.IndentationRight = 10.0F
            ' Indents of 10 points on each side leave 515 points of width, wider than the 490
            ' points of the paragraphs indented 20 and 25.
            para.IndentationLeft = 10.0F
            doc.Add(para)

            ' A Paragraph built from a Chunk takes the chunk's font, so this text is 9-point
            ' regular.
            para = New Paragraph(New Chunk(vbCrLf + vbCrLf + "I ________________________________________, having received the information with respect to the above,have understood the above illustration before entering into the contract.", fontTheadA))
            doc.Add(para)

            ' No SetWidths call follows, so each column takes half of the full 535-point width,
            ' 267.5 points.
            Dim table2 As New PdfPTable(2)
            Dim subcell1 As PdfPCell = Nothing
            ' This table uses the full 535-point text width, wider than the tables above.
            table2.TotalWidth = doc.PageSize.Width - (doc.LeftMargin + doc.RightMargin)
            table2.LockedWidth = True

            ' Row one puts the marketing signature label on the left and the policyholder
            ' signature line in the right column.
            subcell1 = New PdfPCell(New Phrase(New Chunk("Marketing(official) 's Signature:", fontFooter9)))
            subcell1.HorizontalAlignment = 0
            subcell1.Border = 0
            table2.AddCell(subcell1)

            subcell1 = New PdfPCell(New Phrase(New Chunk("Policy holder's Signature:______________________________         ", fontFooter9)))
            subcell1.Border = 0
            subcell1.HorizontalAlignment = 1
            table2.AddCell(subcell1)

            ' Colspan 2 puts the seal label on a row of its own. Place and Date then share the
            ' last row.
            subcell1 = New PdfPCell(New Phrase(New Chunk("Company(Seal) :", fontFooter9)))
            subcell1.Colspan = 2
            subcell1.HorizontalAlignment = 0
            subcell1.Border = 0
            table2.AddCell(subcell1)

            subcell1 = New PdfPCell(New Phrase(New Chunk("Place :", fontFooter9)))
            subcell1.Border = 0
            subcell1.HorizontalAlignment = 0
            table2.AddCell(subcell1)

            subcell1 = New PdfPCell(New Phrase(New Chunk("Date :", fontFooter9)))
            subcell1.Border = 0
            subcell1.HorizontalAlignment = 0
            table2.AddCell(subcell1)

            ' This puts 50 points of space between the acknowledgement sentence and the signature
            ' labels.
            table2.SpacingBefore = 50.0F
            doc.Add(table2)

        Catch de As DocumentException
            ' Throw with no operand rethrows the same exception with its original stack trace. All
            ' three Catch blocks do this, so callers receive the original DocumentException,
            ' IOException or other exception, after the Finally has run.
            Throw
        Catch ioe As IOException
            Throw
        Catch ex As Exception
            Throw
        Finally
            ' This runs on every path out of the Try, so the writer's FileStream is released even
            ' when a step above throws.
            doc.Close()
        End Try
        If File.Exists(pdfFilePath) Then
        End If
    End Sub

End Class
