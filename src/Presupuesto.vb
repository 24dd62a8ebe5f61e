' Builds a two-section MigraDoc quote from a scene XML file and the setup XML file it names, then
' renders it to PDF. CreateDocument must run first. It sets the styles, then CreatePage lays out
' the page skeleton and keeps the frames and tables in fields, and then FillContent writes text
' and rows into those fields. FillContent gets the seller's site from the setup file and the
' client and model from the scene. It lists furniture, accessories and appliances of one supplier
' with a total for each group, and ends with VAT, installation and transport totals. SaveToFile
' renders the stored document and names the file after the scene reference that FillContent writes
' into GReferenciaScene, so it must run after CreateDocument.
#Region "Using directives"
Imports System
Imports System.Linq

Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables


Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
#End Region

Public Class Presupuesto

    ''' <summary>
    ''' Holds Nothing until CreateDocument runs. SaveToFile renders whatever this field holds at
    ''' call time.
    ''' </summary>
    Private _PdfDocument As Document
    ''' <summary>
    ''' CreatePage creates and positions these frames but leaves them empty. FillContent adds their
    ''' paragraphs, so FillContent must not run before CreatePage.
    ''' </summary>
    Private _HeaderFrame, _AddressFrame, _AddressClientFrame As Shapes.TextFrame
    ''' <summary>
    ''' _TableAcabadosGenerales holds label/value pairs for the finishes. _Table holds one row per
    ''' listed piece plus group totals. _TableTotal holds the closing sums. CreatePage gives all
    ''' three their columns and heading rows, and FillContent appends the data rows.
    ''' </summary>
    Private _Table, _TableAcabadosGenerales, _TableTotal As Table
    Private _Navigator As XPathNavigator
    Private _XmlDocument As XmlDocumentReader

    ''' <summary>
    ''' Path of the scene XML file. FillContent opens it, and that file in turn names the setup file
    ''' to open.
    ''' </summary>
    Private _Path As String

    ''' <summary>
    ''' Only stores the path. No file is read until CreateDocument calls FillContent.
    ''' </summary>
    Public Sub New(ByVal path As String)
        _Path = path
    End Sub

    ''' <summary>
    ''' Each call replaces _PdfDocument with a new Document, so rows from an earlier call are not
    ''' carried over. The order of the three steps below matters: styles first, then layout, then
    ''' content.
    ''' </summary>
    Public Function CreateDocument() As Document

        _PdfDocument = New Document()
        _PdfDocument.Info.Title = "Presupuesto"
        _PdfDocument.Info.Subject = "Presupuesto"
        _PdfDocument.Info.Author = "ALVIMEX"

        ' Must come before CreatePage, which assigns the "Reference" and "Table" styles that this
        ' step adds.
        DefineStyles()

        CreatePage()

        ' Fills the frames and tables that CreatePage stored in fields. It also sets
        ' GReferenciaScene, which SaveToFile uses for the file name.
        FillContent()

        Return _PdfDocument
    End Function

    ''' <summary>
    ''' Needs CreateDocument to have run, both for _PdfDocument and for GReferenciaScene. The file
    ''' goes to an Orders folder under ExecutablePath(). A scene reference of K12 gives the name
    ''' Pre_K12.pdf.
    ''' </summary>
    Public Sub SaveToFile()


        ' ExecutablePath 
        Dim renderer As New PdfDocumentRenderer()
        renderer.Document = _PdfDocument
        ' Lays out the pages. Until this runs, renderer.PdfDocument has no content to save.
        renderer.RenderDocument()
        renderer.PdfDocument.Save(ExecutablePath() & "\Orders\Pre_" & GReferenciaScene & ".pdf")

    End Sub

    ''' <summary>
    ''' "Normal" is the base style, so its Verdana font carries into every style built on it unless
    ''' that style overrides it.
    ''' </summary>
    Private Sub DefineStyles()

        Dim style As Style = _PdfDocument.Styles("Normal")
        style.Font.Name = "Verdana"

        style = _PdfDocument.Styles("Header")
        style.ParagraphFormat.AddTabStop("16cm", TabAlignment.Right)

        style = _PdfDocument.Styles("Footer")
        style.ParagraphFormat.AddTabStop("8cm", TabAlignment.Center)

        ' "Table" is derived from "Normal". The later font name replaces the earlier one, so table
        ' text ends up in Times New Roman at 8 points.
        style = _PdfDocument.Styles.AddStyle("Table", "Normal")
        style.Font.Name = "Verdana"
        style.Font.Name = "Times New Roman"
        style.Font.Size = 8

        ' Used by the PRESUPUESTO title paragraph. Its 5mm spacing and its right-aligned tab stop
        ' at 16cm place the date field on the same line.
        style = _PdfDocument.Styles.AddStyle("Reference", "Normal")
        style.ParagraphFormat.SpaceBefore = "5mm"
        style.ParagraphFormat.SpaceAfter = "5mm"
        style.ParagraphFormat.TabStops.AddTabStop("16cm", TabAlignment.Right)

    End Sub
    ''' <summary>
    ''' Sets the border colour of _Table and _TableTotal.
    ''' </summary>
    Private Shared ReadOnly TableBorder As Color = New Color(81, 125, 192)

    ''' <summary>
    ''' Despite its name this is a light grey, used to shade the heading rows of _Table and
    ''' _TableTotal.
    ''' </summary>
    Private Shared ReadOnly TableBlue As Color = New Color(210, 210, 210)
    ''' <summary>
    ''' Shades the position cell of each item row. It is also passed to ItemDO for the sub-item
    ''' rows.
    ''' </summary>
    Private Shared ReadOnly TableGray As Color = New Color(242, 242, 242)

    Private Shared ReadOnly TotalColor As Color = New Color(26, 42, 109)

    ''' <summary>
    ''' Lays out the page skeleton. The first section holds the logo, both address frames, the
    ''' DISEÑO heading and the scene image. The second section holds the title, the finishes table,
    ''' the item table and the totals table, all still without data rows.
    ''' </summary>
    Private Sub CreatePage()

        Dim section As Section = _PdfDocument.AddSection()

        Dim img As Shapes.Image
        ' The logo goes into the first section's primary header, aligned to the top right of the
        ' margin box. Its height is fixed at 1.5cm, and LockAspectRatio makes the width follow
        ' from that height. WrapStyle.Through lets text run across the image area instead of
        ' around it.
        img = section.Headers.Primary.AddImage(GImagenLogo)
        img.Height = "1.5cm"
        img.LockAspectRatio = True
        img.RelativeVertical = Shapes.RelativeVertical.Line
        img.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        img.Top = Shapes.ShapePosition.Top
        img.Left = Shapes.ShapePosition.Right
        img.WrapFormat.Style = Shapes.WrapStyle.Through

        ' The 3cm top margin leaves room for the header logo and frame. The 1cm side margins leave
        ' 19cm of usable width on the page.
        section.PageSetup.TopMargin = New Unit(3, UnitType.Centimeter)
        section.PageSetup.LeftMargin = New Unit(1, UnitType.Centimeter)
        section.PageSetup.RightMargin = New Unit(1, UnitType.Centimeter)
        section.PageSetup.BottomMargin = New Unit(2, UnitType.Centimeter)

        ' A 7cm by 3.5cm frame at the top left of the header. FillContent writes the Referencia
        ' line into it.
        _HeaderFrame = section.Headers.Primary.AddTextFrame()

        _HeaderFrame.Height = "3.5cm"
        _HeaderFrame.Width = "7cm"
        _HeaderFrame.Top = Shapes.ShapePosition.Top
        _HeaderFrame.Left = Shapes.ShapePosition.Left

        ' Create footer
        Dim paragraph As Paragraph = section.Footers.Primary.AddParagraph()
        ' The page and page-count fields are evaluated at render time, so every page shows "Página
        ' n de m" with the real total.
        paragraph.AddText("Página ")
        paragraph.AddPageField()
        paragraph.AddText(" de ")
        paragraph.AddNumPagesField()
        paragraph.Format.Font.Size = 9
        paragraph.Format.Alignment = ParagraphAlignment.Center

        'Imprime Cliente y vendedor

     
        _AddressFrame = section.AddTextFrame()
        _AddressFrame.Height = "3.0cm"
        _AddressFrame.Width = "6.0cm"
        _AddressFrame.Left = Shapes.ShapePosition.Left
        _AddressFrame.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        _AddressFrame.Top = "3.0cm"
        _AddressFrame.RelativeVertical = Shapes.RelativeVertical.Page


        'Cliente
        _AddressClientFrame = section.AddTextFrame()
        _AddressClientFrame.Height = "3.0cm"
        _AddressClientFrame.Width = "6.0cm"
        _AddressClientFrame.Left = Shapes.ShapePosition.Right
        _AddressClientFrame.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        _AddressClientFrame.Top = "3.0cm"
        _AddressClientFrame.RelativeVertical = Shapes.RelativeVertical.Page


        '  imagen
        paragraph = section.AddParagraph()
        ' The 3cm space before the DISEÑO heading matches the height of the two address frames
        ' above it.
        paragraph.Format.SpaceBefore = "3cm"

        paragraph.AddFormattedText("DISEÑO", TextFormat.Bold)
        paragraph.Format.Borders.Width = 0.5
        paragraph.Format.Borders.Color = Colors.Gray
        paragraph.Format.Shading.Color = Colors.Snow

        paragraph.Format.SpaceAfter = "1cm"

        paragraph = section.AddParagraph()
        ' The image is 18cm wide, which fits inside the 19cm between the 1cm side margins. It is
        ' centred on the margin box.
        Dim imgScene As MigraDoc.DocumentObjectModel.Shapes.Image = paragraph.AddImage(GImagenFromScene)
        imgScene.Width = "18cm"

        imgScene.RelativeVertical = Shapes.RelativeVertical.Line
        imgScene.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        imgScene.Top = Shapes.ShapePosition.Center
        imgScene.Left = Shapes.ShapePosition.Center

        '---------------------------------Second SECTION ---------------------------------------
        section = _PdfDocument.AddSection()
        section.AddPageBreak()
        'Titulo
        paragraph = section.AddParagraph()
        paragraph.Format.SpaceBefore = "1cm"
        paragraph.Style = "Reference"
        paragraph.AddFormattedText("PRESUPUESTO", TextFormat.Bold)
        paragraph.Format.Borders.Width = 0.5
        paragraph.Format.Borders.Color = Colors.Gray
        paragraph.Format.Shading.Color = Colors.Snow

        paragraph.AddTab()
        paragraph.AddTab()
        ' The date is a field filled in when the document is rendered, shown as two-digit day,
        ' two-digit month and four-digit year. The two tabs move it toward the 16cm tab stop of
        ' the "Reference" style.
        paragraph.AddDateField("dd.MM.yyyy")

        'Acabados generales
        _TableAcabadosGenerales = section.AddTable()
        _TableAcabadosGenerales.Style = "Table"

        Dim column As Column
        column = _TableAcabadosGenerales.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = _TableAcabadosGenerales.AddColumn("6cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = _TableAcabadosGenerales.AddColumn("1cm")
        column.Format.Alignment = ParagraphAlignment.Left


        column = _TableAcabadosGenerales.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = _TableAcabadosGenerales.AddColumn("6cm")
        column.Format.Alignment = ParagraphAlignment.Left

        ' Create the item table
        paragraph = section.AddParagraph()
        ' An empty paragraph with 0.2cm of space before it separates the finishes table from the
        ' item table.
        paragraph.Format.SpaceBefore = "0.2cm"


        ' Ten columns, indexed 0 to 9: position, quantity, reference, type number, direction
        ' letter, width, description, GM, gross amount and net amount. FillContent and ItemDO
        ' write to these indexes, and _TableTotal repeats the same widths so its two amount
        ' columns line up under these.
        _Table = section.AddTable()
        _Table.Style = "Table"
        _Table.Borders.Color = TableBorder
        _Table.Borders.Width = 0.25
        _Table.Borders.Left.Width = 0.5
        _Table.Borders.Right.Width = 0.5
        _Table.Rows.LeftIndent = 0

        column = _Table.AddColumn("0.6cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _Table.AddColumn("0.8cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _Table.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _Table.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _Table.AddColumn("0.5cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _Table.AddColumn("0.8cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _Table.AddColumn("6.5cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _Table.AddColumn("0.8cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _Table.AddColumn("1.6cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _Table.AddColumn("1.6cm")
        column.Format.Alignment = ParagraphAlignment.Right


        Dim row As Row = _Table.AddRow()
        ' HeadingFormat makes MigraDoc repeat this row at the top of each page the table continues
        ' onto.
        row.HeadingFormat = True
        row.Format.Alignment = ParagraphAlignment.Left
        row.Format.Font.Bold = True
        row.Shading.Color = TableBlue

        row.Cells(0).AddParagraph("Pos")
        row.Cells(0).Format.Alignment = ParagraphAlignment.Left

        row.Cells(1).AddParagraph("Cant.")
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left

        row.Cells(2).AddParagraph("Referencia")
        row.Cells(2).Format.Alignment = ParagraphAlignment.Left

        row.Cells(3).AddParagraph("Nº Tipo")
        row.Cells(3).Format.Alignment = ParagraphAlignment.Left


        row.Cells(4).AddParagraph("B")
        row.Cells(4).Format.Alignment = ParagraphAlignment.Left

        row.Cells(5).AddParagraph("Anch.")
        row.Cells(5).Format.Alignment = ParagraphAlignment.Left

        row.Cells(6).AddParagraph("Descripción")
        row.Cells(6).Format.Alignment = ParagraphAlignment.Left

        row.Cells(7).AddParagraph("GM")
        row.Cells(7).Format.Alignment = ParagraphAlignment.Left

        row.Cells(8).AddParagraph("Bruto en €")
        row.Cells(8).Format.Alignment = ParagraphAlignment.Left

        row.Cells(9).AddParagraph("Neto en €")
        row.Cells(9).Format.Alignment = ParagraphAlignment.Left

        ' Define the borders
        _Table.SetEdge(0, 0, 10, 1, Edge.Box, MigraDoc.DocumentObjectModel.BorderStyle.Single, 0.75, Color.Empty)


        ' Uses the same ten widths as _Table. Only cells 8 and 9 carry amounts, so they sit under
        ' the Bruto and Neto columns of the item table.
        _TableTotal = section.AddTable()
        _TableTotal.Style = "Table"
        _TableTotal.Borders.Color = TableBorder
        _TableTotal.Borders.Width = 0.25
        _TableTotal.Borders.Left.Width = 0.5
        _TableTotal.Borders.Right.Width = 0.5
        _TableTotal.Rows.LeftIndent = 0

        column = _TableTotal.AddColumn("0.6cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _TableTotal.AddColumn("0.8cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _TableTotal.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _TableTotal.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _TableTotal.AddColumn("0.5cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _TableTotal.AddColumn("0.8cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _TableTotal.AddColumn("6.5cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _TableTotal.AddColumn("0.8cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = _TableTotal.AddColumn("1.6cm")
        column.Format.Alignment = ParagraphAlignment.Right


        column = _TableTotal.AddColumn("1.6cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Create the header of the table
        row = _TableTotal.AddRow()
        row.HeadingFormat = True
        row.Format.Alignment = ParagraphAlignment.Left
        row.Format.Font.Bold = True
        row.Shading.Color = TableBlue
        ' Merges cells 0 to 7 into one wide blank cell, leaving only the Bruto and Neto headings
        ' visible.
        row.Cells(0).MergeRight = 7

        row.Cells(8).AddParagraph("Bruto en €")
        row.Cells(8).Format.Alignment = ParagraphAlignment.Left

        row.Cells(9).AddParagraph("Neto en €")
        row.Cells(9).Format.Alignment = ParagraphAlignment.Left

    End Sub

    ''' <summary>
    ''' Reads the scene file and the setup file it names, then fills the header frame and both
    ''' address frames, the finishes table, the item rows by group, and the totals table. Amounts
    ''' add up in locals from the furniture rows through the group totals to the closing sums.
    ''' </summary>
    Private Sub FillContent()

        'Creamos documentos 
        Dim xmlDocument As New XmlDocumentReader(_Path)
        xmlDocument.CreateDocument()
        Dim pNavigator As XPathNavigator

        pNavigator = xmlDocument.SelectItem("/Scene")
        ' The scene records the full path of its setup file. Seller and site data come from that
        ' second file.
        GSetupFullPath = xmlDocument.GetValue(pNavigator, "SetupFullFileName")
        ' The scene's Name attribute with spaces trimmed becomes the quote reference. The header
        ' frame shows it and SaveToFile uses it in the file name.
        GReferenciaScene = Trim(pNavigator.GetAttribute("Name", ""))
        Dim xmlDocumentSetup As New XmlDocumentReader(GSetupFullPath)

        pNavigator = xmlDocument.SelectItem("/Scene")
        Dim lsellerid As String = xmlDocument.GetValue(pNavigator, "SellerId")
        ' Lookup chain: the scene's SellerId picks a User by Identifier, that user's SiteCode
        ' picks a Site by Code, and the site supplies the company, VAT number, address and email.
        Dim pseller As XPathNavigator = xmlDocumentSetup.SelectItem("/Setup/Users/User[@Identifier='" & lsellerid & "']")
        Dim lsitecode As String = xmlDocumentSetup.GetValue(pseller, "SiteCode")

        'site
        Dim psite As XPathNavigator = xmlDocumentSetup.SelectItem("/Setup/Sites/Site[@Code='" & lsitecode & "']")
        Dim company As String = xmlDocumentSetup.GetValue(psite, "Company")
        Dim CIF As String = xmlDocumentSetup.GetValue(psite, "IntracommunityVATNumber")
        Dim H_Address1 As String = xmlDocumentSetup.GetValue(psite, "Address/Address1")
        Dim H_Address2 As String = xmlDocumentSetup.GetValue(psite, "Address/Address2")
        Dim H_Address3 As String = xmlDocumentSetup.GetValue(psite, "Address/Address3")
        Dim H_ZipCode As String = xmlDocumentSetup.GetValue(psite, "Address/ZipCode")
        Dim H_City As String = xmlDocumentSetup.GetValue(psite, "Address/City")
        Dim H_Email As String = xmlDocumentSetup.GetValue(psite, "Email")

        _HeaderFrame.AddParagraph().AddText("Referencia: " & GReferenciaScene)
        GReferenciaScene = Trim(xmlDocument.SelectItem("/Scene").GetAttribute("Name", ""))

        Dim paragraph As Paragraph = _AddressFrame.AddParagraph()

        paragraph.AddText(company)
        paragraph.AddLineBreak()
        paragraph.AddText(H_Address1)
        paragraph.AddLineBreak()
        If String.IsNullOrEmpty(H_Address2) = False Then
            paragraph.AddText(H_Address2)
            paragraph.AddLineBreak()
        End If
        If String.IsNullOrEmpty(H_Address3) = False Then
            paragraph.AddText(H_Address3)
            paragraph.AddLineBreak()
        End If
        paragraph.AddText(H_ZipCode & "(" & H_City & ")")
        paragraph.AddLineBreak()

        paragraph.AddText(H_Email)

        paragraph.AddLineBreak()
        paragraph.AddText(CIF)

        'imprime cliente 
        pNavigator = xmlDocument.SelectItem("/Scene")
        Dim lcustomername As String = xmlDocument.GetValue(pNavigator, "CustomerName")
        Dim lcustomerfirstname As String = xmlDocument.GetValue(pNavigator, "CustomerFirstName")

        Dim ladress1 As String = xmlDocument.GetValue(pNavigator, "CustomerAddress1")
        Dim ladress2 As String = xmlDocument.GetValue(pNavigator, "CustomerAddress2")
        Dim ladress3 As String = xmlDocument.GetValue(pNavigator, "CustomerAddress3")
        Dim lzipcode As String = xmlDocument.GetValue(pNavigator, "CustomerZipCode")
        Dim lcity As String = xmlDocument.GetValue(pNavigator, "CustomerCity")

        Dim ltel1 As String = xmlDocument.GetValue(pNavigator, "CustomerTel1")
        Dim lemail As String = xmlDocument.GetValue(pNavigator, "CustomerEmail")

        ' Client block: the surname field and the first-name field joined by a space, the address
        ' lines, and the email. The zip/city line appears only when the city is not empty, so a
        ' zip code without a city is not printed.
        paragraph = _AddressClientFrame.AddParagraph()

        paragraph.AddText(lcustomername & " " & lcustomerfirstname)
        paragraph.AddLineBreak()
        paragraph.AddText(ladress1)
        paragraph.AddLineBreak()
        If String.IsNullOrEmpty(ladress2) = False Then
            paragraph.AddText(ladress2)
            paragraph.AddLineBreak()
        End If
        If String.IsNullOrEmpty(ladress3) = False Then
            paragraph.AddText(ladress3)
            paragraph.AddLineBreak()
        End If
        If String.IsNullOrEmpty(lcity) = False Then
            paragraph.AddText(lzipcode & "(" & lcity & ")")
            paragraph.AddLineBreak()
        End If
        paragraph.AddText(lemail)

        Dim pheading As XPathNavigator

        'Rellena modelo
        pheading = xmlDocument.SelectItem("/Scene/Headings/Heading/Model")
        Dim lcode_model As String = pheading.GetAttribute("Code", "")
        Dim lPriceColumn_model As String = pheading.GetAttribute("PriceColumn", "")
        Dim lname_model As String = pheading.GetAttribute("Name", "")

        ' The model name decides GModelForDiscount. This is shared state that is set here before
        ' any item price is computed.
        GModelForDiscount = IsModelForDiscount(lname_model)


        Dim row As Row
        ' First finishes row: the program (model code and name) in cells 0 and 1, and the price
        ' group in cells 3 and 4.
        row = _TableAcabadosGenerales.AddRow()

        row.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row.Cells(0).AddParagraph("Programa")
        row.Cells(1).AddParagraph(lcode_model & " " & lname_model)


        row.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row.Cells(3).AddParagraph("Grupo de precio")

        row.Cells(4).AddParagraph(lPriceColumn_model)

        Dim tirador As String = ""
        Dim perforacion As String = ""
        Dim tiradorName As String = ""

        Dim nodeset As XPathNodeIterator
        Dim pitem As XPathNavigator = Nothing

        ' For type 5 details, the first match fills perforacion and every later match overwrites
        ' tirador/tiradorName. With a single match the "Tirador" cell has no value to show.
        ' With three or more matches, only the last one is kept.
        nodeset = xmlDocument.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0']/Detail[@Type='5']")
        Dim pitem2 As XPathNavigator = Nothing
        Dim contador2 As Integer = 0
        While nodeset.MoveNext
            pitem2 = nodeset.Current
            If contador2 = 0 Then
                perforacion = xmlDocument.GetValue(pitem2, "Name")
            Else
                tirador = xmlDocument.GetValue(pitem2, "Code")
                tiradorName = xmlDocument.GetValue(pitem2, "Name")
            End If
            contador2 = contador2 + 1

        End While

        Dim cornisaName As String = ""
        Dim tapaluz As String = ""
        Dim cornisa As String = ""
        Dim frente As String = ""
        Dim frenteName As String = ""
        Dim carcasa As String = ""
        Dim carcasaName As String = ""
        Dim cristal As String = ""
        Dim cristalName As String = ""
        Dim casco As String = ""
        Dim cascoName As String = ""
        Dim alturaZocalo As String = ""
        Dim encimera As String = ""
        Dim encimeraName As String = ""
        Dim encimeraCantos As String = ""
        Dim encimeraCantosName As String = ""
        Dim zocalo As String = ""
        Dim zocaloName As String = ""
        Dim tapaluzName As String = ""

        ' This loop reads only the heading whose Name equals the scene model. Type 5 is skipped
        ' because the loop above already reads it. A later detail of the same type overwrites an
        ' earlier one. The query compares with pheading's own Name, so a quote in it cannot break
        ' the query.
        nodeset = xmlDocument.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0' and @Name=(/Scene/Headings/Heading/Model)[1]/@Name]/Detail")

        While nodeset.MoveNext
            pitem = nodeset.Current
           
            ' Dispatches on the Type attribute as a string. Types not listed here are ignored and
            ' leave their variables empty.
            Select Case pitem.GetAttribute("Type", "")

                Case "26"
                    frente = xmlDocument.GetValue(pitem, "Code")
                    frenteName = xmlDocument.GetValue(pitem, "Name")
                Case "3"
                    carcasa = xmlDocument.GetValue(pitem, "Code")
                    carcasaName = xmlDocument.GetValue(pitem, "Name")
                Case "30"
                    cristal = xmlDocument.GetValue(pitem, "Code")
                    cristalName = xmlDocument.GetValue(pitem, "Name")
                Case "5"
                Case "7"
                    alturaZocalo = xmlDocument.GetValue(pitem, "Name")
                Case "8"
                    encimera = xmlDocument.GetValue(pitem, "Code")
                    encimeraName = xmlDocument.GetValue(pitem, "Name")
                Case "9"
                    encimeraCantos = xmlDocument.GetValue(pitem, "Code")
                    encimeraCantosName = xmlDocument.GetValue(pitem, "Name")
                Case "10"
                    zocalo = xmlDocument.GetValue(pitem, "Code")
                    zocaloName = xmlDocument.GetValue(pitem, "Name")
                Case "11"
                    cornisa = xmlDocument.GetValue(pitem, "Code")
                    cornisaName = xmlDocument.GetValue(pitem, "Name")
                Case "12"
                    tapaluz = xmlDocument.GetValue(pitem, "Code")
                    tapaluzName = xmlDocument.GetValue(pitem, "Name")

                Case "16"
                    casco = xmlDocument.GetValue(pitem, "Code")
                    cascoName = xmlDocument.GetValue(pitem, "Name")
            End Select

        End While

      
        ' Unlike the loop above, this takes the first type 26 detail under any heading, not only
        ' headings with TopicCode 0. Its Code is passed to ItemDOFromXml for every sub-item.
        Dim pitem_frente As XPathNavigator = xmlDocument.SelectItem("/Scene/Headings/Heading/Detail[@Type='26']")
        Dim pitem_carcasa As XPathNavigator = xmlDocument.SelectItem("/Scene/Headings/Heading/Detail[@Type='3']")
        Dim lCodeFrente As String = xmlDocument.GetValue(pitem_frente, "Code")
        Dim lCodeCarcasa As String = xmlDocument.GetValue(pitem_carcasa, "Code")

        Dim row_ As Row
        row_ = _TableAcabadosGenerales.AddRow()

        row_.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(0).AddParagraph("Nº de Frente")
        ' Each value cell joins code and name with a space, so a finish that was not found shows
        ' as a single space.
        row_.Cells(1).AddParagraph(frente & " " & frenteName)

        row_.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(3).AddParagraph("Altura de zócalo")
        row_.Cells(4).AddParagraph(alturaZocalo)

        Dim row2 As Row
        row2 = _TableAcabadosGenerales.AddRow()

        row2.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row2.Cells(0).AddParagraph("Preforación")
        row2.Cells(1).AddParagraph(perforacion)

        row2.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row2.Cells(3).AddParagraph("Tirador")
        row2.Cells(4).AddParagraph(tirador & " " & tiradorName)

        Dim row1 As Row

        row1 = _TableAcabadosGenerales.AddRow()

        row1.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row1.Cells(0).AddParagraph("Color de carcasa")
        row1.Cells(1).AddParagraph(carcasa & " " & carcasaName)
        row1.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row1.Cells(3).AddParagraph("Zócalo")
        row1.Cells(4).AddParagraph(zocalo & " " & zocaloName)

        row_ = _TableAcabadosGenerales.AddRow()
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(0).AddParagraph("Encimera")
        row_.Cells(1).AddParagraph(encimera & " " & encimeraName)


        row_.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(3).AddParagraph("Encimera Cantos")
        row_.Cells(4).AddParagraph(encimeraCantos & " " & encimeraCantosName)

        row_ = _TableAcabadosGenerales.AddRow()
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(0).AddParagraph("Cornisa")
        row_.Cells(1).AddParagraph(cornisa & " " & cornisaName)


        row_.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(3).AddParagraph("Cristal")
        row_.Cells(4).AddParagraph(cristal & " " & cristalName)


        row_ = _TableAcabadosGenerales.AddRow()
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(0).AddParagraph("Tapaluz")
        row_.Cells(1).AddParagraph(tapaluz & " " & tapaluzName)

        row_.Cells(3).Format.Alignment = ParagraphAlignment.Left
        row_.Cells(3).AddParagraph("Casco decorativo")
        row_.Cells(4).AddParagraph(casco & " " & cascoName)


        ' totalMueblesBruto adds up the furniture amounts, which are shown in the Bruto column.
        ' totalDto adds up accessories and appliances together, which are shown in the Neto
        ' column. totalDtoAcc and totalDtoElec keep each of those two groups separate for their
        ' group total rows.
        Dim totalMueblesBruto As Double = 0
        Dim totalDto As Double = 0
        Dim totalDtoAcc As Double = 0
        Dim totalDtoElec As Double = 0

        ' Selects every child element of Items under TopicCode 0 headings, whatever its element
        ' name.
        nodeset = xmlDocument.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0']/Items/*")
        Dim linea As Integer = 1
        Dim items As XPathNavigator = Nothing
        While nodeset.MoveNext
            items = nodeset.Current

            Dim lsupplierId_item As String = xmlDocument.GetValue(items, "SupplierId")
            ' The first furniture element sets GSupplier, and only elements with the same
            ' SupplierId are listed, here and in the accessory and appliance loops. If this
            ' heading has no elements, GSupplier keeps whatever value it had before.
            If linea = 1 Then
                GSupplier = xmlDocument.GetValue(items, "SupplierId")
            End If

            If lsupplierId_item.CompareTo(GSupplier) = 0 Then

                Dim lreference As String = items.GetAttribute("Reference", "")
                Dim lcode As String = items.GetAttribute("Code", "")
                Dim lcodedirection As String = ""
                Dim lDirection As String = items.GetAttribute("Direction", "")
                ' A Direction of 1 prints D and 0 prints I. Any other value leaves column 4 empty.
                If lDirection.CompareTo("1") = 0 Then
                    lcodedirection = "D"
                ElseIf lDirection.CompareTo("0") = 0 Then
                    lcodedirection = "I"
                End If
                Dim litemid As String = xmlDocument.GetValue(items, "ItemId")
                Dim ldescripcion As String = ""
                ldescripcion = xmlDocument.GetValue(items, "Description")

                ' Finds the item's Model by its ItemId under any heading. When that model's code
                ' differs from the scene model, the description gets an extra line "Programa: code
                ' name (price column)".
                Dim pmodel As XPathNavigator = xmlDocument.SelectItem("/Scene/Headings/Heading/Items/Item[ItemId='" & litemid & "']/Model")

                Dim lcodeModel As String = ""
                Dim Pricecolumn As String = ""
                Dim namemodel As String = ""
                If pmodel IsNot Nothing Then
                    lcodeModel = pmodel.GetAttribute("Code", "")
                    Pricecolumn = pmodel.GetAttribute("PriceColumn", "")
                    namemodel = pmodel.GetAttribute("Name", "")
                    If lcodeModel.CompareTo(lcode_model) <> 0 Then
                        ldescripcion = ldescripcion & vbNewLine & "Programa: " & lcodeModel & " " & namemodel & " (" & Pricecolumn & ")"
                    End If
                End If

                Dim p_opc1 As XPathNodeIterator
                ' Gets the children of every Item under TopicCode 0 headings that has this ItemId.
                ' Each child of type 51, 50 or 8 adds a "Color: code name" line to the
                ' description.
                p_opc1 = xmlDocument.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0']/Items/Item[ItemId='" & litemid & "']/*")

                Dim item_excep As XPathNavigator = Nothing
                While p_opc1.MoveNext
                    item_excep = p_opc1.Current
                    Dim typeitem As String = item_excep.GetAttribute("Type", "")
                    If typeitem.CompareTo("51") = 0 Or typeitem.CompareTo("50") = 0 Or typeitem.CompareTo("8") = 0 Then
                        Dim lcodecolor As String = xmlDocument.GetValue(item_excep, "Code")
                        Dim lnamecolor As String = xmlDocument.GetValue(item_excep, "Name")
                        ldescripcion = ldescripcion & vbNewLine & "Color: " & lcodecolor & " " & lnamecolor

                    End If


                End While

                Dim lquantity As Double = xmlDocument.GetValueAsDouble(items, "Quantity")
                ' The raw PurchasePrice passes through PrecioItemMueble before it is used. The
                ' printed amount is quantity times that returned price.
                Dim lPurchasePrice As Double = PrecioItemMueble(xmlDocument.GetValueAsDouble(items, "PurchasePrice"))
                Dim ldimension As String = xmlDocument.GetValue(items, "Dx")

                row = _Table.AddRow

                row.TopPadding = 1.5
                row.Cells(0).Shading.Color = TableGray
                row.Cells(0).Format.Alignment = ParagraphAlignment.Left
                ' Visual Basic converts the Integer position to text for AddParagraph.
                row.Cells(0).AddParagraph(linea)

                row.Cells(1).Format.Alignment = ParagraphAlignment.Left
                row.Cells(1).AddParagraph(lquantity)
                row.Cells(2).Format.Alignment = ParagraphAlignment.Left
                row.Cells(2).AddParagraph(lreference)

                row.Cells(3).Format.Alignment = ParagraphAlignment.Left
                row.Cells(3).AddParagraph(lcode)

                row.Cells(4).Format.Alignment = ParagraphAlignment.Left
                row.Cells(4).AddParagraph(lcodedirection)

                row.Cells(5).Format.Alignment = ParagraphAlignment.Left
                row.Cells(5).AddParagraph(ldimension)

                row.Cells(6).Format.Alignment = ParagraphAlignment.Left
                row.Cells(6).AddParagraph(ldescripcion)


                row.Cells(7).Format.Alignment = ParagraphAlignment.Left
                row.Cells(7).AddParagraph("")

                ' For example, a quantity of 2 and a returned price of 152.5 give 305, printed
                ' with two decimals in the Bruto column as 305.00, using the current culture's
                ' decimal separator.
                Dim importeitem As Double = lquantity * lPurchasePrice
                row.Cells(8).Format.Alignment = ParagraphAlignment.Right
                row.Cells(8).AddParagraph(importeitem.ToString("0.00"))
                Dim p_option As XPathNodeIterator

                ' Takes the first SubItems child and lists its SubItem children. Each one becomes
                ' its own row right below the item row, with the same position number.
                p_option = items.SelectChildren("SubItems", "")
                p_option.MoveNext()
                Dim subitem As XPathNavigator = p_option.Current
                p_option = subitem.SelectChildren("SubItem", "")
                Dim itemDOTemp As New ItemDO

                While p_option.MoveNext
                    subitem = p_option.Current
                    itemDOTemp.ItemDOFromXml(xmlDocument, subitem, lCodeFrente, "pre")
                    Dim rowsub As Row
                    rowsub = _Table.AddRow()
                    ' The running furniture total is passed in while the sub-item rows are built,
                    ' and this item's own amount is added only after its sub-items.
                    itemDOTemp.RowFromItemDO(rowsub, TableGray, linea, totalMueblesBruto)
                End While
                totalMueblesBruto = totalMueblesBruto + importeitem
                ' The position increases only for elements of the listed supplier, so skipped
                ' elements leave no gaps in the numbering.
                linea = linea + 1
            End If

        End While

        'Imprime total 
        row_ = _Table.AddRow
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("Total")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(8).AddParagraph(totalMueblesBruto.ToString("0.00") & " " & "€")

        'Accesorios

        nodeset = xmlDocument.Navigator.Select("/Scene/Headings/Heading[@TopicCode='6']/Items/*")

        ' Becomes True once any accessory of the supplier is listed. It decides whether the
        ' accessory total row is printed, and is reset before the appliance loop.
        Dim avisopieza As Boolean = False

        ' Counts only the listed accessories. The first one inserts a borderless spacer row and an
        ' ACCESORIOS title row, so the group heading appears only when the group has rows.
        Dim lineaacc As Integer = 0
        While nodeset.MoveNext
            items = nodeset.Current
            Dim lsupplierId_item As String = xmlDocument.GetValue(items, "SupplierId")
            If lsupplierId_item.CompareTo(GSupplier) = 0 Then


                lineaacc = lineaacc + 1
                avisopieza = True
                Dim lreference As String = items.GetAttribute("Reference", "")
                Dim lcode As String = items.GetAttribute("Code", "")

                Dim ldescripcion As String = xmlDocument.GetValue(items, "Description")
                Dim p_opc1 As XPathNodeIterator
                ' Only this accessory's own children give its type 50 colours, even where another
                ' accessory shares its Reference.
                p_opc1 = items.Select("*")

                Dim item_excep As XPathNavigator = Nothing
                While p_opc1.MoveNext
                    item_excep = p_opc1.Current
                    Dim typeitem As String = item_excep.GetAttribute("Type", "")
                    If typeitem = "50" Then
                        Dim lcodecolor As String = xmlDocument.GetValue(item_excep, "Code")
                        Dim lnamecolor As String = xmlDocument.GetValue(item_excep, "Name")
                        ldescripcion = ldescripcion & vbNewLine & "Color: " & lcodecolor & " " & lnamecolor
                    End If
                End While

                
                Dim lquantity As Double = xmlDocument.GetValueAsDouble(items, "Quantity")
                ' The raw price passes through PrecioItemAcc, not the furniture price function.
                Dim lPurchasePrice As Double = PrecioItemAcc(xmlDocument.GetValueAsDouble(items, "PurchasePrice"))
                Dim ldimension As String = xmlDocument.GetValue(items, "Dx")
                If lineaacc = 1 Then
                    Dim row_espacio As Row
                    row_espacio = _Table.AddRow
                    row_espacio.TopPadding = 1.5
                    row_espacio.Borders.Visible = False

                    Dim row_titulo As Row
                    row_titulo = _Table.AddRow
                    row_titulo.TopPadding = 1.5
                    row_titulo.Cells(0).Format.Alignment = ParagraphAlignment.Left
                    row_titulo.Cells(0).AddParagraph("ACCESORIOS")
                    row_titulo.Borders.Visible = False
                    row_titulo.Cells(0).Format.Font.Bold = True
                End If
                row = _Table.AddRow

                row.TopPadding = 1.5
                row.Cells(0).Shading.Color = TableGray
                row.Cells(0).Format.Alignment = ParagraphAlignment.Left
                ' Accessory positions continue the numbering from the last furniture position
                ' rather than restarting at 1.
                row.Cells(0).AddParagraph(linea)

                row.Cells(1).Format.Alignment = ParagraphAlignment.Left
                row.Cells(1).AddParagraph(lquantity)
                row.Cells(2).Format.Alignment = ParagraphAlignment.Left
                row.Cells(2).AddParagraph(lreference)

                row.Cells(3).Format.Alignment = ParagraphAlignment.Left
                row.Cells(3).AddParagraph(lcode)

                row.Cells(4).Format.Alignment = ParagraphAlignment.Left
                row.Cells(4).AddParagraph("")

                row.Cells(5).Format.Alignment = ParagraphAlignment.Left
                row.Cells(5).AddParagraph(ldimension)

                row.Cells(6).Format.Alignment = ParagraphAlignment.Left
                row.Cells(6).AddParagraph(ldescripcion)

                row.Cells(7).Format.Alignment = ParagraphAlignment.Left
                row.Cells(7).AddParagraph("")

                Dim importeitem As Double = lquantity * lPurchasePrice
                ' Accessory amounts go in cell 9, under Neto, and column 8 stays empty for these
                ' rows.
                row.Cells(9).Format.Alignment = ParagraphAlignment.Right
                row.Cells(9).AddParagraph(importeitem.ToString("0.00"))
                'total
                totalDto = totalDto + importeitem
                totalDtoAcc = totalDtoAcc + importeitem

                linea = linea + 1

            End If

        End While
        ' Cells 0 to 8 are merged here, one more than for the furniture total, so the accessory
        ' sum sits in the Neto column.
        If avisopieza = True Then
            row_ = _Table.AddRow
            row_.Cells(0).Borders.Visible = False
            row_.Cells(0).AddParagraph("Total")
            row_.Cells(0).Format.Font.Bold = True
            row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
            row_.Cells(0).MergeRight = 8
            row_.Cells(9).AddParagraph(totalDtoAcc.ToString("0.00") & " " & "€")
        End If

        'electrodomesticos
        nodeset = xmlDocument.Navigator.Select("/Scene/Headings/Heading[@TopicCode='3']/Items/*")
        avisopieza = False
        Dim lineaelect As Integer = 0
        While nodeset.MoveNext
            items = nodeset.Current
            Dim lsupplierId_item As String = xmlDocument.GetValue(items, "SupplierId")
            If lsupplierId_item.CompareTo(GSupplier) = 0 Then


                lineaelect = lineaelect + 1
                avisopieza = True

                Dim lreference As String = items.GetAttribute("Reference", "")
                Dim lcode As String = items.GetAttribute("Code", "")

                Dim ldescripcion As String = xmlDocument.GetValue(items, "Description")

                Dim lquantity As Double = xmlDocument.GetValueAsDouble(items, "Quantity")
                ' The raw price passes through PrecioItemEle before quantity times price is
                ' computed.
                Dim lPurchasePrice As Double = PrecioItemEle(xmlDocument.GetValueAsDouble(items, "PurchasePrice"))
                Dim ldimension As String = xmlDocument.GetValue(items, "Dx")

                If lineaelect = 1 Then
                    Dim row_espacio As Row
                    row_espacio = _Table.AddRow
                    row_espacio.TopPadding = 1.5
                    row_espacio.Borders.Visible = False
                    Dim row_titulo As Row
                    row_titulo = _Table.AddRow
                    row_titulo.TopPadding = 1.5
                    row_titulo.Cells(0).Format.Alignment = ParagraphAlignment.Left
                    row_titulo.Cells(0).AddParagraph("ELECTRODOMESTICOS")
                    row_titulo.Borders.Visible = False
                    row_titulo.Cells(0).Format.Font.Bold = True
                End If

                row = _Table.AddRow

                row.TopPadding = 1.5
                row.Cells(0).Shading.Color = TableGray
                row.Cells(0).Format.Alignment = ParagraphAlignment.Left
                row.Cells(0).AddParagraph(linea)

                row.Cells(1).Format.Alignment = ParagraphAlignment.Left
                row.Cells(1).AddParagraph(lquantity)
                row.Cells(2).Format.Alignment = ParagraphAlignment.Left
                row.Cells(2).AddParagraph(lreference)

                row.Cells(3).Format.Alignment = ParagraphAlignment.Left
                row.Cells(3).AddParagraph(lcode)

                row.Cells(4).Format.Alignment = ParagraphAlignment.Left
                row.Cells(4).AddParagraph("")

                row.Cells(5).Format.Alignment = ParagraphAlignment.Left
                row.Cells(5).AddParagraph(ldimension)

                row.Cells(6).Format.Alignment = ParagraphAlignment.Left
                row.Cells(6).AddParagraph(ldescripcion)


                row.Cells(7).Format.Alignment = ParagraphAlignment.Left
                row.Cells(7).AddParagraph("")
                Dim importeitem As Double = lquantity * lPurchasePrice
                row.Cells(9).Format.Alignment = ParagraphAlignment.Right
                row.Cells(9).AddParagraph(importeitem.ToString("0.00"))
                'total
                totalDto = totalDto + importeitem
                totalDtoElec = totalDtoElec + importeitem


                linea = linea + 1
            End If

        End While
        If avisopieza = True Then
            row_ = _Table.AddRow
            row_.Cells(0).Borders.Visible = False
            row_.Cells(0).AddParagraph("Total")
            row_.Cells(0).Format.Font.Bold = True
            row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
            row_.Cells(0).MergeRight = 8
            row_.Cells(9).AddParagraph(totalDtoElec.ToString("0.00") & " " & "€")
        End If

        ' A borderless empty row closes the item table and adds space before the totals table.
        row_ = _Table.AddRow()
        row_.Borders.Visible = False

        ' Subtotal row: the furniture total in the Bruto column and the accessory plus appliance
        ' total in the Neto column.
        row_ = _TableTotal.AddRow


        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("Subtotal")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(8).AddParagraph(totalMueblesBruto.ToString("0.00") & " " & "€")
        row_.Cells(9).AddParagraph(totalDto.ToString("0.00") & " " & "€")

        'iva
        Dim lIVA = GIVA / 100
        Dim ImporteIvaBruto As Double = totalMueblesBruto * lIVA
        Dim ImporteIvaDto As Double = totalDto * lIVA

        Dim subTotalIvABruto As Double = totalMueblesBruto + ImporteIvaBruto
        Dim subTotalIvAdto As Double = totalDto + ImporteIvaDto

        ' The two columns are added together. Continuing the example, 1210 plus 242 gives a TOTAL
        ' MOBILIARIO of 1452.
        Dim totalIVa As Double = subTotalIvABruto + subTotalIvAdto

        row_ = _TableTotal.AddRow


        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("IVA (" & GIVA & "%)")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(8).AddParagraph(ImporteIvaBruto.ToString("0.00") & " " & "€")
        row_.Cells(9).AddParagraph(ImporteIvaDto.ToString("0.00") & " " & "€")

        row_ = _TableTotal.AddRow
        row_.Borders.Visible = False

        row_ = _TableTotal.AddRow
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("Subtotal con IVA (" & GIVA & "%)")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(8).AddParagraph(subTotalIvABruto.ToString("0.00") & " " & "€")
        row_.Cells(9).AddParagraph(subTotalIvAdto.ToString("0.00") & " " & "€")


        row_ = _TableTotal.AddRow
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("TOTAL MOBILIARIO")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(9).Format.Font.Bold = True
        row_.Cells(9).AddParagraph(totalIVa.ToString("0.00") & " " & "€")

        row_ = _TableTotal.AddRow()
        row_.Borders.Visible = False
        row_ = _TableTotal.AddRow()
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("INSTALACION/TRANSPORTE")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        ' On this row cell 8 holds installation and cell 9 holds transport, even though those
        ' columns are headed Bruto and Neto.
        row_.Cells(8).AddParagraph(GInstalacion.ToString("0.00") & " " & "€")
        row_.Cells(9).AddParagraph(GTransporte.ToString("0.00") & " " & "€")


        'iva
        Dim ImporteInstalivA As Double = GInstalacion * lIVA
        Dim ImporteTransportelivA As Double = GTransporte * lIVA
        Dim subTotalIstallIVA As Double = GInstalacion + ImporteInstalivA + (GTransporte + ImporteTransportelivA)


        row_ = _TableTotal.AddRow
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("IVA complementos (" & GIVA & "%)")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(8).AddParagraph(ImporteInstalivA.ToString("0.00") & " " & "€")
        row_.Cells(9).AddParagraph(ImporteTransportelivA.ToString("0.00") & " " & "€")

        row_ = _TableTotal.AddRow
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("Subtotal complementos con IVA (" & GIVA & "%)")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(8).AddParagraph((GInstalacion + ImporteInstalivA).ToString("0.00") & " " & "€")
        row_.Cells(9).AddParagraph((GTransporte + ImporteTransportelivA).ToString("0.00") & " " & "€")

        row_ = _TableTotal.AddRow()
        row_.Borders.Visible = False


        row_ = _TableTotal.AddRow
        row_.Cells(0).Borders.Visible = False
        row_.Cells(0).AddParagraph("TOTAL PRESUPUESTO")
        row_.Cells(0).Format.Font.Bold = True
        row_.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row_.Cells(0).MergeRight = 7
        row_.Cells(9).Format.Font.Bold = True
        row_.Cells(9).Format.Font.Size = 9
        ' Grand total: furniture, accessories and appliances with VAT, plus installation and
        ' transport with VAT. Continuing the example, 1452 plus 181.5 prints 1633.50.
        row_.Cells(9).AddParagraph((totalIVa + subTotalIstallIVA).ToString("0.00") & " " & "€")

    End Sub
End Class
