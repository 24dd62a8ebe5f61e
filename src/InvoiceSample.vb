' Builds a MigraDoc order document ("Pedido") from a scene XML file and from the setup XML file
' that the scene names, then renders it to PDF. CreateDocument runs DefineStyles, CreatePage and
' FillContent in that order. CreatePage lays out both sections and creates the header frame, the
' address frame and three tables with their heading rows; FillContent then reads the XML and fills
' those same objects through the instance fields. Supplier filtering, the discount factors and the
' order reference pass through module-level globals such as GSupplier, GDescuentoBruto and
' GReferenciaScene. SaveToFile must run after CreateDocument, because it renders the document
' built there and names the file from the reference that FillContent sets.
Imports MigraDoc.DocumentObjectModel

Public Class InvoiceSample
    ''' <summary>
    ''' Each CreateDocument call replaces this document. SaveToFile renders whatever it holds, so it
    ''' is Nothing until CreateDocument has run.
    ''' </summary>
    Private _PdfDocument As Document
    ''' <summary>
    ''' CreatePage creates the frames and tables, and FillContent only adds paragraphs and rows to
    ''' them. FillContent therefore needs CreatePage to have run first, so that these fields are not
    ''' Nothing.
    ''' </summary>
    Private _HeaderFrame As Shapes.TextFrame
    Private _AddressFrame As Shapes.TextFrame
    ''' <summary>
    ''' _Table holds the rows of all three item groups: main items, accessories and appliances.
    ''' _TableTotal sits below it with the same column widths and holds the subtotal, discount and
    ''' total rows.
    ''' </summary>
    Private _Table As Tables.Table
    Private _TableAcabadosGenerales As Tables.Table
    Private _TableTotal As Tables.Table
    Private _Navigator As System.Xml.XPath.XPathNavigator
    Private _XmlDocument As XmlDocumentReader
    ''' <summary>
    ''' Path of the scene XML file. It is not read until FillContent opens it.
    ''' </summary>
    Private _Path As String

    ''' <summary>
    ''' TableBorder colours the lines of the item and totals tables. TableBlue shades their heading
    ''' rows, and TableGray shades the position cell of each item row.
    ''' </summary>
    Private Shared ReadOnly TableBorder As MigraDoc.DocumentObjectModel.Color = New MigraDoc.DocumentObjectModel.Color(81, 125, 192)
    Private Shared ReadOnly TableBlue As MigraDoc.DocumentObjectModel.Color = New MigraDoc.DocumentObjectModel.Color(210, 210, 210)
    Private Shared ReadOnly TableGray As MigraDoc.DocumentObjectModel.Color = New MigraDoc.DocumentObjectModel.Color(242, 242, 242)
    Private Shared ReadOnly TotalColor As MigraDoc.DocumentObjectModel.Color = New MigraDoc.DocumentObjectModel.Color(26, 42, 109)

    ''' <summary>
    ''' Only stores the path and opens no file, so a wrong path shows up later, inside
    ''' CreateDocument.
    ''' </summary>
    Public Sub New(ByVal path As String)
        _Path = path
    End Sub

    ''' <summary>
    ''' The order of the calls matters. DefineStyles registers the "Table" and "Reference" styles
    ''' that CreatePage assigns by name, and CreatePage sets the frame and table fields that
    ''' FillContent writes into. A second call builds a fresh document and reads both XML files
    ''' again.
    ''' </summary>
    Public Function CreateDocument() As Document
        Me._PdfDocument = New Document
        Me._PdfDocument.Info.Title = "Pedido"
        Me._PdfDocument.Info.Subject = "Pedido"
        Me._PdfDocument.Info.Author = "Autor"

        DefineStyles()

        CreatePage()

        FillContent()

        Return Me._PdfDocument

    End Function

    Public Sub SaveToFile()
        ' RenderDocument lays out the MigraDoc model into the renderer's PdfDocument, and this
        ' must happen before that PdfDocument can be saved.
        Dim renderer As MigraDoc.Rendering.PdfDocumentRenderer = New MigraDoc.Rendering.PdfDocumentRenderer()
        renderer.Document = Me._PdfDocument
        renderer.RenderDocument()
        ' Both paths go through GetFullPath, so "." and ".." segments are resolved before the two
        ' are compared. The folder path keeps its trailing backslash, so a sibling folder such as
        ' "Orders2" does not pass the prefix test below.
        Dim ordersFolder As String = System.IO.Path.GetFullPath(ExecutablePath() & "\Orders\")
        Dim fileName As String = System.IO.Path.GetFullPath(ExecutablePath() & "\Orders\Ped_" & GReferenciaScene & ".pdf")
        ' GReferenciaScene comes from the scene's Name attribute. A reference such as "\..\..\x"
        ' gives "Orders\Ped_\..\..\x.pdf", which resolves to "x.pdf" beside the Orders folder;
        ' that path fails this test and raises the IOException, so nothing is saved. The
        ' comparison ignores case, as Windows paths do.
        If Not fileName.StartsWith(ordersFolder, StringComparison.OrdinalIgnoreCase) Then
            Throw New System.IO.IOException("La referencia del pedido no es un nombre de archivo válido.")
        End If
        renderer.PdfDocument.Save(fileName)

    End Sub

    Private Sub DefineStyles()
        ' "Normal" is MigraDoc's base style, so Verdana becomes the font of every paragraph that
        ' sets no other font.
        Dim style As Style = Me._PdfDocument.Styles("Normal")
        style.Font.Name = "Verdana"
        ' Header and Footer are built-in styles used by paragraphs placed in section headers and
        ' footers. These lines give them a right-aligned stop at 16 cm and a centred stop at 8 cm.
        style = Me._PdfDocument.Styles("Header")
        style.ParagraphFormat.AddTabStop("16cm", MigraDoc.DocumentObjectModel.TabAlignment.Right)

        style = Me._PdfDocument.Styles("Footer")
        style.ParagraphFormat.AddTabStop("8cm", MigraDoc.DocumentObjectModel.TabAlignment.Center)

        ' "Table" derives from "Normal" and is assigned by name to all three tables. The second
        ' font name assignment is the one that stays, so table text is Times New Roman at 8 pt.
        style = Me._PdfDocument.Styles.AddStyle("Table", "Normal")
        style.Font.Name = "Verdana"
        style.Font.Name = "Times New Roman"
        style.Font.Size = 8

        ' "Reference" is applied only to the PEDIDO title paragraph. Its spacing sets the gap
        ' around that title, and its right-aligned 16 cm stop is where the tabs after the title
        ' lead.
        style = Me._PdfDocument.Styles.AddStyle("Reference", "Normal")
        style.ParagraphFormat.SpaceBefore = "5mm"
        style.ParagraphFormat.SpaceAfter = "5mm"
        style.ParagraphFormat.TabStops.AddTabStop("16cm", MigraDoc.DocumentObjectModel.TabAlignment.Right)

    End Sub

    Private Sub CreatePage()
        ' Each MigraDoc document needs at least one section.

        Dim section As Section = Me._PdfDocument.AddSection()
        ' The logo goes in the primary header, at the top right of the margin area. Its height is
        ' 1.5 cm and its width follows the aspect ratio. Through wrapping lets it share the header
        ' with the text frame without pushing that text aside.
        Dim image As Shapes.Image = section.Headers.Primary.AddImage(GImagenLogo)
        image.Height = "1.5cm"
        image.LockAspectRatio = True
        image.RelativeVertical = Shapes.RelativeVertical.Line
        image.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        image.Top = Shapes.ShapePosition.Top
        image.Left = Shapes.ShapePosition.Right
        image.WrapFormat.Style = Shapes.WrapStyle.Through

        section.PageSetup.TopMargin = New Unit(3, UnitType.Centimeter)
        section.PageSetup.LeftMargin = New Unit(1, UnitType.Centimeter)
        section.PageSetup.RightMargin = New Unit(1, UnitType.Centimeter)
        section.PageSetup.BottomMargin = New Unit(2, UnitType.Centimeter)

        ' The header frame is 7 cm by 3.5 cm at the top left of the header. FillContent puts the
        ' "Referencia:" line in it, and because it sits in the header it repeats on each page of
        ' the first section.
        Me._HeaderFrame = section.Headers.Primary.AddTextFrame()
        Me._HeaderFrame.Height = "3.5cm"
        Me._HeaderFrame.Width = "7cm"
        Me._HeaderFrame.Top = Shapes.ShapePosition.Top
        Me._HeaderFrame.Left = Shapes.ShapePosition.Left

        ' Create footer
        Dim Paragraph As Paragraph = section.Footers.Primary.AddParagraph
        ' The page field and the page-count field are resolved when the document is rendered,
        ' producing text such as "Página 2 de 5".
        Paragraph.AddText("Página ")
        Paragraph.AddPageField()
        Paragraph.AddText(" de ")
        Paragraph.AddNumPagesField()
        Paragraph.Format.Font.Size = 9
        Paragraph.Format.Alignment = ParagraphAlignment.Center

        ' Create the text frame for the address
        Me._AddressFrame = section.AddTextFrame()
        ' The address frame is placed absolutely, 3 cm below the page's top edge and against the
        ' left margin, so it does not move with the text flow. FillContent fills it with the
        ' address of the seller's site.
        Me._AddressFrame.Height = "3.0cm"
        Me._AddressFrame.Width = "6.0cm"
        Me._AddressFrame.Left = Shapes.ShapePosition.Left
        Me._AddressFrame.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        Me._AddressFrame.Top = "3.0cm"
        Me._AddressFrame.RelativeVertical = Shapes.RelativeVertical.Page

        ' Put Diseño
        Dim myParagraph As Paragraph = section.AddParagraph
        ' The body text starts at the 3 cm top margin, and the address frame covers the band from
        ' 3 cm to 6 cm below the page top. The 3 cm of space before this heading places it at
        ' about 6 cm, under that frame.
        myParagraph.Format.SpaceBefore = "3cm"
        myParagraph.AddFormattedText("DISEÑO", TextFormat.Bold)
        myParagraph.Format.Borders.Width = 0.5
        myParagraph.Format.Borders.Color = Colors.Gray
        myParagraph.Format.Shading.Color = Colors.Snow
        myParagraph.Format.SpaceAfter = "1cm"

        Dim pic As Shapes.Image
        ' The scene image gets its own paragraph and a width of 18 cm. It is centred horizontally
        ' within the margins.
        pic = section.AddParagraph.AddImage(GImagenFromScene)

        pic.Width = "18cm"
        pic.RelativeVertical = Shapes.RelativeVertical.Line
        pic.RelativeHorizontal = Shapes.RelativeHorizontal.Margin
        pic.Top = Shapes.ShapePosition.Center
        pic.Left = Shapes.ShapePosition.Center

        'Page Break y Section nueva
        section = Me._PdfDocument.AddSection()
        ' The articles start in a second section, so the order tables begin after the design image
        ' instead of continuing on its page.
        section.AddPageBreak()
        ' ... end of page break
        ''=======================================

        'Put Title Pedido 
        Dim Paragraph2 As Paragraph = section.AddParagraph

        Paragraph2.Format.SpaceBefore = "1cm"
        Paragraph2.Style = "Reference"
        Paragraph2.AddFormattedText("PEDIDO", TextFormat.Bold)
        Paragraph2.Format.Borders.Width = 0.5
        Paragraph2.Format.Borders.Color = Colors.Gray
        Paragraph2.Format.Shading.Color = Colors.Snow
        Paragraph2.AddTab()
        Paragraph2.AddTab()
        ' The date field is filled in with the rendering date in dd.MM.yyyy form, not with any
        ' date taken from the XML.
        Paragraph2.AddDateField("dd.MM.yyyy")

        'Create the table for Acabados
        Me._TableAcabadosGenerales = section.AddTable()
        ' The table has five columns and holds two label–value pairs per row: labels in columns 0
        ' and 3, values in columns 1 and 4. Column 2 (1 cm) is never filled and acts as a gap; the
        ' widths add up to 3+6+1+3+6 = 19 cm.
        Me._TableAcabadosGenerales.Style = "Table"
        Me._TableAcabadosGenerales.AddColumn("3cm").Format.Alignment = ParagraphAlignment.Left
        Me._TableAcabadosGenerales.AddColumn("6cm").Format.Alignment = ParagraphAlignment.Left
        Me._TableAcabadosGenerales.AddColumn("1cm").Format.Alignment = ParagraphAlignment.Left
        Me._TableAcabadosGenerales.AddColumn("3cm").Format.Alignment = ParagraphAlignment.Left
        Me._TableAcabadosGenerales.AddColumn("6cm").Format.Alignment = ParagraphAlignment.Left


        ' An empty paragraph with 0.2 cm of space before it separates the finishes table from the
        ' item table.
        section.AddParagraph.Format.SpaceBefore = "0.2cm"
        'Create the table for Articulos
        Me._Table = section.AddTable()
        ' The table gets ten columns, totalling 0.6+0.8+3+3+0.5+0.8+6.5+0.8+1.6+1.6 = 19.2 cm.
        ' FillContent writes into these columns by index: column 8 is the gross amount and column
        ' 9 the net amount. _TableTotal repeats the same widths so that its amounts line up under
        ' these columns.
        Me._Table.Style = "Table"
        Me._Table.Borders.Color = TableBorder
        Me._Table.Borders.Width = 0.25
        Me._Table.Borders.Left.Width = 0.5
        Me._Table.Borders.Right.Width = 0.5
        Me._Table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        Me._Table.AddColumn("0.6cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("0.8cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("3cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("3cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("0.5cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("0.8cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("6.5cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("0.8cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("1.6cm").Format.Alignment = ParagraphAlignment.Right
        Me._Table.AddColumn("1.6cm").Format.Alignment = ParagraphAlignment.Right

        ' Declare the table header
        Dim row As Tables.Row = Me._Table.AddRow()
        ' HeadingFormat makes MigraDoc repeat this row at the top of each page that the table
        ' continues onto.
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
        ' Draws a single 0.75 pt box around the heading row only. The box starts at column 0, row
        ' 0 and spans 10 columns and 1 row.
        Me._Table.SetEdge(0, 0, 10, 1, Tables.Edge.Box, MigraDoc.DocumentObjectModel.BorderStyle.Single, 0.75, MigraDoc.DocumentObjectModel.Color.Empty)


        'Table for SubTotals
        Me._TableTotal = section.AddTable()
        Me._TableTotal.Style = "Table"
        Me._TableTotal.Borders.Color = TableBorder
        Me._TableTotal.Borders.Width = 0.25
        Me._TableTotal.Borders.Left.Width = 0.5
        Me._TableTotal.Borders.Right.Width = 0.5
        Me._TableTotal.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        Me._TableTotal.AddColumn("0.6cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("0.8cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("3cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("3cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("0.5cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("0.8cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("6.5cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("0.8cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("1.6cm").Format.Alignment = ParagraphAlignment.Right
        Me._TableTotal.AddColumn("1.6cm").Format.Alignment = ParagraphAlignment.Right

        ' Declare the table header
        Dim rowTotal As Tables.Row = Me._TableTotal.AddRow()
        ' The totals table also gets a heading row. Its cell 0 is merged with the next seven cells
        ' (MergeRight = 7 spans columns 0–7, 16 cm), so labels appear only above the two amount
        ' columns.
        rowTotal.HeadingFormat = True
        rowTotal.Format.Alignment = ParagraphAlignment.Left
        rowTotal.Format.Font.Bold = True
        rowTotal.Shading.Color = TableBlue
        rowTotal.Cells(0).MergeRight = 7

        rowTotal.Cells(8).AddParagraph("Bruto en €")
        rowTotal.Cells(8).Format.Alignment = ParagraphAlignment.Left

        rowTotal.Cells(9).AddParagraph("Neto en €")
        rowTotal.Cells(9).Format.Alignment = ParagraphAlignment.Left


    End Sub

    ''' <summary>
    ''' Reads the scene XML at _Path and the setup XML that the scene points to. It then fills the
    ''' header frame, the address frame, the finishes table, the item table and the totals table
    ''' created by CreatePage. Along the way it sets GSetupFullPath, GReferenciaScene,
    ''' GModelForDiscount and GSupplier, and at the end it reads the G-prefixed discount factors and
    ''' their label texts.
    ''' </summary>
    Private Sub FillContent()
        Dim XMLDoc As XmlDocumentReader
        XMLDoc = New XmlDocumentReader(_Path)
        XMLDoc.CreateDocument()

        Dim ISceneNav As Xml.XPath.XPathNavigator
        ISceneNav = XMLDoc.SelectItem("/Scene")

        Dim SceneSetupFullPath As String
        ' SetupFullFileName is the path of the setup XML document, which holds the users and sites
        ' queried below.
        SceneSetupFullPath = XMLDoc.GetValue(ISceneNav, "SetupFullFileName")
        GSetupFullPath = SceneSetupFullPath

        Dim SceneName As String
        SceneName = ISceneNav.GetAttribute("Name", "")
        ' The trimmed scene name becomes the order reference. It appears in the header frame, and
        ' SaveToFile uses it in the file name.
        GReferenciaScene = Trim(SceneName)

        Dim SetupDocument As New XmlDocumentReader(SceneSetupFullPath)

        Dim SceneSetupNav As Xml.XPath.XPathNavigator
        ' Reads /Scene from the scene document again, the same node as ISceneNav. SellerId
        ' therefore comes from the scene, not from the setup.
        SceneSetupNav = XMLDoc.SelectItem("/Scene")
        Dim SellerId As String
        SellerId = XMLDoc.GetValue(SceneSetupNav, "SellerId")

        Dim UserSetupNav As Xml.XPath.XPathNavigator
        ' Lookups chain here. The scene's SellerId selects a User in the setup, that user's
        ' SiteCode selects a Site, and the Site supplies the company, VAT number and address
        ' printed in the address frame.
        UserSetupNav = SetupDocument.SelectItem("/Setup/Users/User[@Identifier='" & SellerId & "']")

        Dim SiteCode As String
        SiteCode = SetupDocument.GetValue(UserSetupNav, "SiteCode")

        Dim SiteNav As Xml.XPath.XPathNavigator
        SiteNav = SetupDocument.SelectItem("/Setup/Sites/Site[@Code='" & SiteCode & "']")

        Dim company As String
        company = SetupDocument.GetValue(SiteNav, "Company")
        Dim CIF As String
        CIF = SetupDocument.GetValue(SiteNav, "IntracommunityVATNumber")
        Dim street As String
        street = SetupDocument.GetValue(SiteNav, "Address/Address1")
        Dim street2 As String
        street2 = SetupDocument.GetValue(SiteNav, "Address/Address2")
        Dim street3 As String
        street3 = SetupDocument.GetValue(SiteNav, "Address/Address3")
        Dim pc As String
        pc = SetupDocument.GetValue(SiteNav, "Address/ZipCode")
        Dim city As String
        city = SetupDocument.GetValue(SiteNav, "Address/City")
        Dim email As String
        email = SetupDocument.GetValue(SiteNav, "Email")
        '=========================================================================

        Me._HeaderFrame.AddParagraph.AddText("Referencia: " & _
                    GReferenciaScene)

        Dim SceneNav As Xml.XPath.XPathNavigator
        SceneNav = XMLDoc.SelectItem("/Scene")
        SceneName = SceneNav.GetAttribute("Name", "")
        GReferenciaScene = Trim(SceneName)

        'Put address
        Dim para As Paragraph = Me._AddressFrame.AddParagraph()


        para.AddText(company)
        para.AddLineBreak()
        para.AddText(street)
        para.AddLineBreak()
        ' Address2 and Address3 are optional, and each is written only when it is neither empty
        ' nor Nothing. A site with neither prints five lines: company, Address1, zip with city,
        ' email and VAT number.
        If Not (String.IsNullOrEmpty(street2)) Then
            para.AddText(street2)
            para.AddLineBreak()
        End If
        If Not (String.IsNullOrEmpty(street3)) Then
            para.AddText(street3)
            para.AddLineBreak()
        End If
        ' No space is placed before the parenthesis, so the zip code and the city print together,
        ' as in "ZIP(City)".
        para.AddText(pc & "(" & city & ")")
        para.AddLineBreak()
        para.AddText(email)
        para.AddLineBreak()
        para.AddText(CIF)

        '=================================================================================

        Dim Nav As Xml.XPath.XPathNavigator
        'Cabecera modelo para precio con descuento y para posibilidad de descuento
        Nav = XMLDoc.SelectItem("/Scene/Headings/Heading/Model")
        ' The first Model under any heading defines the order's program. Its Code is compared
        ' below with each item's model. Its PriceColumn is printed as the price group. Its Name
        ' decides GModelForDiscount through IsModelForDiscount, and that flag later switches the
        ' model discount on or off.
        Dim modelCode As String = Nav.GetAttribute("Code", "")
        Dim modelPriceColumn As String = Nav.GetAttribute("PriceColumn", "")
        Dim modelName As String = Nav.GetAttribute("Name", "")
        GModelForDiscount = IsModelForDiscount(modelName)

        'New ROW
        Dim RowObs As Tables.Row

        'Create Row Programa
        RowObs = Me._TableAcabadosGenerales.AddRow()
        'Cell As a new Paragraph
        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        ' This first finishes row pairs "Programa" (code and name) with the price group in columns
        ' 3 and 4.
        RowObs.Cells(0).AddParagraph("Programa")
        RowObs.Cells(1).AddParagraph(modelCode & " " & modelName)
        'Create Row Precio
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Grupo de precio")
        RowObs.Cells(4).AddParagraph(modelPriceColumn)
        '=========================================================================

        Dim PerfDetailsNodeIterator As Xml.XPath.XPathNodeIterator
        PerfDetailsNodeIterator = XMLDoc.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0']/Detail[@Type='5']")

        Dim PerfDetailNav As Xml.XPath.XPathNavigator
        PerfDetailNav = Nothing
        Dim iPerfDetailNav As Integer = 0
        Dim perforacion, tirador, tiradorName As String
        ' With only one type-5 detail, tirador and tiradorName stay empty, and the Tirador row
        ' prints a single space. With none at all, the drilling row is empty too.
        perforacion = ""
        tirador = ""
        tiradorName = ""
        ' The first type-5 detail gives the drilling name. Each later one overwrites tirador and
        ' tiradorName, so the last one is what the "Tirador" row shows.
        While PerfDetailsNodeIterator.MoveNext()
            PerfDetailNav = PerfDetailsNodeIterator.Current
            If iPerfDetailNav = 0 Then
                perforacion = XMLDoc.GetValue(PerfDetailNav, "Name")
            Else
                tirador = XMLDoc.GetValue(PerfDetailNav, "Code")
                tiradorName = XMLDoc.GetValue(PerfDetailNav, "Name")
            End If


            iPerfDetailNav = iPerfDetailNav + 1
        End While


        '=========================================================================

        Dim DetailsNodeIterator As Xml.XPath.XPathNodeIterator
        ' Only details of the heading whose Name equals the model name are read. When a type
        ' appears twice, the later node wins. The query compares with the Model node's own Name,
        ' so a quote in it cannot break the query.
        DetailsNodeIterator = XMLDoc.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0' and @Name=(/Scene/Headings/Heading/Model)[1]/@Name]/Detail")

        Dim MDetailNav As Xml.XPath.XPathNavigator
        MDetailNav = Nothing

        ' Every finish value starts empty, so a type that is missing from the model's heading
        ' prints as a single space, the " " that joins code and name in its row.
        Dim frente, frenteName, carcasa, carcasaName, cristal, cristalName, alturaZocalo, encimera, encimeraName, encimeraCantos, encimeraCantosName, zocalo, zocaloName, cornisa, cornisaName, tapaluz, tapaluzName, casco, cascoName As String
        frente = ""
        frenteName = ""
        carcasa = ""
        carcasaName = ""
        cristal = ""
        cristalName = ""
        alturaZocalo = ""
        encimera = ""
        encimeraName = ""
        encimeraCantos = ""
        encimeraCantosName = ""
        zocalo = ""
        zocaloName = ""
        cornisa = ""
        cornisaName = ""
        tapaluz = ""
        tapaluzName = ""
        casco = ""
        cascoName = ""

        Dim RowDetail As Tables.Row

        While DetailsNodeIterator.MoveNext()
            MDetailNav = DetailsNodeIterator.Current
            Dim dt_types As String
            dt_types = MDetailNav.GetAttribute("Type", "")
            Select Case dt_types
                Case "26"
                    frente = XMLDoc.GetValue(MDetailNav, "Code")
                    frenteName = XMLDoc.GetValue(MDetailNav, "Name")
                Case "3"
                    carcasa = XMLDoc.GetValue(MDetailNav, "Code")
                    carcasaName = XMLDoc.GetValue(MDetailNav, "Name")
                Case "30"
                    cristal = XMLDoc.GetValue(MDetailNav, "Code")
                    cristalName = XMLDoc.GetValue(MDetailNav, "Name")
                ' Type 5 details are left to the earlier drilling and handle loop and are ignored
                ' here.
                Case "5"
                Case "7"
                    alturaZocalo = XMLDoc.GetValue(MDetailNav, "Name")
                Case "8"
                    encimera = XMLDoc.GetValue(MDetailNav, "Code")
                    encimeraName = XMLDoc.GetValue(MDetailNav, "Name")
                Case "9"
                    encimeraCantos = XMLDoc.GetValue(MDetailNav, "Code")
                    encimeraCantosName = XMLDoc.GetValue(MDetailNav, "Name")
                Case "10"
                    zocalo = XMLDoc.GetValue(MDetailNav, "Code")
                    zocaloName = XMLDoc.GetValue(MDetailNav, "Name")
                Case "11"
                    cornisa = XMLDoc.GetValue(MDetailNav, "Code")
                    cornisaName = XMLDoc.GetValue(MDetailNav, "Name")

                Case "12"
                    tapaluz = XMLDoc.GetValue(MDetailNav, "Code")
                    tapaluzName = XMLDoc.GetValue(MDetailNav, "Name")

                Case "16"
                    casco = XMLDoc.GetValue(MDetailNav, "Code")
                    cascoName = XMLDoc.GetValue(MDetailNav, "Name")
            End Select
        End While

        Dim TypeFrente As String = "26"
        Dim TypeCarcasa As String = "3"
        Dim FrenteNav As Xml.XPath.XPathNavigator
        ' These two lookups take the first type-26 and the first type-3 detail under any heading,
        ' not only under the model's heading. codigoFrente can therefore differ from frente, and
        ' codigoFrente is the value that ItemDOFromXml receives for each sub-item.
        FrenteNav = XMLDoc.SelectItem("/Scene/Headings/Heading/Detail[@Type='" & TypeFrente & "']")

        Dim CarcasaNav As Xml.XPath.XPathNavigator
        CarcasaNav = XMLDoc.SelectItem("/Scene/Headings/Heading/Detail[@Type='" & TypeCarcasa & "']")

        Dim codigoFrente As String = XMLDoc.GetValue(FrenteNav, "Code")
        Dim codigoCarcasa As String = XMLDoc.GetValue(CarcasaNav, "Code")

        'Colores
        RowObs = Me._TableAcabadosGenerales.AddRow()

        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(0).AddParagraph("Nº de Frente")
        RowObs.Cells(1).AddParagraph(frente + " " + frenteName)
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Altura de zócalo")
        RowObs.Cells(4).AddParagraph(alturaZocalo)

        'New ROW
        RowObs = Me._TableAcabadosGenerales.AddRow()

        'Cell As a new Paragraph
        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(0).AddParagraph("Preforación")
        RowObs.Cells(1).AddParagraph(perforacion)
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Tirador")
        RowObs.Cells(4).AddParagraph(tirador + " " + tiradorName)
        '=========================================================================

        'New ROW
        RowObs = Me._TableAcabadosGenerales.AddRow()

        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(0).AddParagraph("Color de carcasa")
        RowObs.Cells(1).AddParagraph(carcasa + " " + carcasaName)
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Zócalo")
        RowObs.Cells(4).AddParagraph(zocalo + " " + zocaloName)
        '=========================================================================

        'New ROW
        RowObs = Me._TableAcabadosGenerales.AddRow()

        'Cell As a new Paragraph
        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(0).AddParagraph("Encimera")
        RowObs.Cells(1).AddParagraph(encimera + " " + encimeraName)
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Encimera Cantos")
        RowObs.Cells(4).AddParagraph(encimeraCantos + " " + encimeraCantosName)
        '=========================================================================

        'New ROW
        RowObs = Me._TableAcabadosGenerales.AddRow()

        'Cell As a new Paragraph
        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(0).AddParagraph("Cornisa")
        RowObs.Cells(1).AddParagraph(cornisa + " " + cornisaName)
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Cristal")
        RowObs.Cells(4).AddParagraph(cristal + " " + cristalName)
        '=========================================================================

        'New ROW
        RowObs = Me._TableAcabadosGenerales.AddRow()

        'Tapaluz
        RowObs.Cells(0).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(0).AddParagraph("Tapaluz")
        RowObs.Cells(1).AddParagraph(tapaluz + " " + tapaluzName)
        '=========================================================================
        RowObs.Cells(3).Format.Alignment = ParagraphAlignment.Left
        RowObs.Cells(3).AddParagraph("Casco decorativo")
        RowObs.Cells(4).AddParagraph(casco + " " + cascoName)
        '=========================================================================
        'End of Acabados Generales

        ''======================================================================================
        'Begin of Articles


        ''Inicializar Variables para el calculo de los totales
        Dim totalPedidoBruto As Double = 0.0
        'total por proveedor
        Dim totalPedidoProveedorBruto As Double = 0.0
        ' The footer uses two running totals. totalPedidoBruto sums the main items (column 8) and
        ' later takes the planning, gross and model discounts. totalPedidoProveedorBruto sums
        ' accessories and appliances (column 9) and takes only the net discount. The accessory and
        ' appliance totals below are kept separately for their own Total rows.
        Dim totalAccesoriosBruto As Double = 0.0
        Dim totalElectroBruto As Double = 0.0
        Dim total_descuento_planificacion As Double
        Dim total_descuento_bruto As Double
        Dim total_descuento_modelo As Double
        Dim total_descuento_neto As Double
        Dim total_neto_int As Double
        Dim total_neto_ext As Double
        Dim total_neto_total As Double

        '================================================================================
        ''Calcular los totales sin ningun calculo de descuentos  
        ' y asi obtenemos el total para el calculo de la planificacion
        ''===============================================================================

        'Variables para calcular importe neto y bruto por Articulos
        Dim NavItems As Xml.XPath.XPathNodeIterator
        Dim ItemNav As Xml.XPath.XPathNavigator

        'Datos de Items
        Dim itemd_cant As Double = 0.0
        Dim Purchase_price As Double = 0.0
        Dim ItemId As String
        Dim textDescription As String
        Dim SubItemNav As Xml.XPath.XPathNavigator
        Dim NavItemNav As Xml.XPath.XPathNavigator


        'Begin of foreach Row for Article
        NavItems = XMLDoc.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0']/Items/*")

        'Create a item DO object 
        Dim ItemDOTemp As ItemDO
        ' The main items are every child element of Items under TopicCode 0 headings, not only
        ' elements named Item. countItem numbers the rows and keeps counting through accessories
        ' and appliances, so positions run on across all three groups.
        Dim countItem As Integer = 1
        While NavItems.MoveNext()
            ItemNav = NavItems.Current

            'Filtrar por proveedor
            Dim SupplierId As String
            ' Items whose SupplierId differs from GSupplier are skipped entirely: they get no row,
            ' no position number and no share of any total. Accessories and appliances use the
            ' same filter.
            SupplierId = XMLDoc.GetValue(ItemNav, "SupplierId")
            ' countItem stays 1 until a row is added, and the first main item matches its own
            ' SupplierId, so GSupplier is always the supplier of the first main item. When there
            ' are no main items, GSupplier keeps whatever value it held before.
            If countItem = 1 Then
                GSupplier = XMLDoc.GetValue(ItemNav, "SupplierId")
            End If

            'Begin of if for Supplier
            If SupplierId.CompareTo(GSupplier) = 0 Then

                'Variable Item
                Dim reference As String = ItemNav.GetAttribute("Reference", "")
                Dim code As String = ItemNav.GetAttribute("Code", "")
                Dim direction As String = ItemNav.GetAttribute("Direction", "")
                Dim direction2 As String = ""
                ' Direction "1" prints "D" and "0" prints "I" in column 4. Any other value leaves
                ' that column blank.
                If direction.CompareTo("1") = 0 Then
                    direction2 = "D"
                ElseIf direction.CompareTo("0") = 0 Then
                    direction2 = "I"
                End If
                ItemId = XMLDoc.GetValue(ItemNav, "ItemId")
                textDescription = XMLDoc.GetValue(ItemNav, "Description")

                'Verificamos si el articulo tiene hermanos en la zona de modelo incluidos
                Dim NavZM As Xml.XPath.XPathNavigator
                Dim mcode As String = ""
                Dim mpricecolumn As String = ""
                Dim mname As String = ""
                ' Searches the items under any heading for the first one with this ItemId that has
                ' a Model child. When that model's Code differs from the order's program, a
                ' "Programa:" line with its code, name and price column in parentheses is added to
                ' the description.
                NavZM = XMLDoc.SelectItem("/Scene/Headings/Heading/Items/Item[ItemId='" & ItemId & "']/Model")
                If Not NavZM Is Nothing Then

                    mcode = NavZM.GetAttribute("Code", "")
                    mpricecolumn = NavZM.GetAttribute("PriceColumn", "")
                    mname = NavZM.GetAttribute("Name", "")
                    ' Filtrar articulos en funcion del modelo
                    If mcode.CompareTo(modelCode) <> 0 Then
                        textDescription = textDescription & vbNewLine & "Programa: " & mcode & " " & mname & " (" & mpricecolumn & ")"

                    End If
                End If

                Dim IItemNav As Xml.XPath.XPathNodeIterator
                ' Reads the children of every main item that shares this ItemId. If ItemIds
                ' repeat, their colour lines are collected from each of those items.
                IItemNav = XMLDoc.Navigator.Select("/Scene/Headings/Heading[@TopicCode='0']/Items/Item[ItemId='" & ItemId & "']/*")

                While IItemNav.MoveNext()
                    NavItemNav = IItemNav.Current
                    Dim NavItemType As String
                    NavItemType = NavItemNav.GetAttribute("Type", "")
                    ' Each child of Type 51, 50 or 8 adds its own "Color:" line with code and
                    ' name. Children of other types add nothing.
                    If NavItemType.CompareTo("51") = 0 Or NavItemType.CompareTo("50") = 0 Or NavItemType.CompareTo("8") = 0 Then
                        Dim ccode As String = XMLDoc.GetValue(NavItemNav, "Code")
                        Dim cname As String = XMLDoc.GetValue(NavItemNav, "Name")
                        textDescription = textDescription & vbNewLine & "Color: " & ccode & " " & cname
                    End If
                End While


                '===========================================================================
                'Calculo Neto y Bruto por Articulo
                itemd_cant = XMLDoc.GetValueAsDouble(ItemNav, "Quantity")
                ' GetValueAsDouble supplies the quantity and the price. Column 1 prints the
                ' quantity, and column 8 prints the product of the two.
                Purchase_price = XMLDoc.GetValueAsDouble(ItemNav, "PurchasePrice")

                'Punto
                Dim anchura As String
                anchura = XMLDoc.GetValue(ItemNav, "Dx")

                'Create Row for a item
                RowDetail = Me._Table.AddRow()
                RowDetail.TopPadding = 1.5

                ' Cells(x) nº 
                RowDetail.Cells(0).Shading.Color = TableGray
                RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(0).AddParagraph(countItem)

                'Cells(x) cantidad
                RowDetail.Cells(1).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(1).AddParagraph(itemd_cant)

                'Cells(x) refer  
                RowDetail.Cells(2).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(2).AddParagraph(reference)

                'Cells(x) nº de tipo
                RowDetail.Cells(3).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(3).AddParagraph(code)

                'Cells(x) bultos
                RowDetail.Cells(4).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(4).AddParagraph(direction2)

                'Cells(x) anchura
                RowDetail.Cells(5).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(5).AddParagraph(anchura)

                'Cells(x) descripcion
                RowDetail.Cells(6).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(6).AddParagraph(textDescription)

                'Cells(x) gm
                RowDetail.Cells(7).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(7).AddParagraph("")

                'Cells(x) bruto 
                Dim total_bruto_item As Double
                ' The gross line value is price times quantity. For example, 125.5 × 2 = 251,
                ' printed with two decimals as "251.00". It goes in column 8, and column 9 stays
                ' empty for main items.
                total_bruto_item = Purchase_price * itemd_cant
                RowDetail.Cells(8).Format.Alignment = ParagraphAlignment.Right
                RowDetail.Cells(8).AddParagraph(total_bruto_item.ToString("0.00"))

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Begin Detail of an item 
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'foreach de Visualizacion de los SubItems (Patas, baldas...)
                Dim SubItemsNodeIterator As Xml.XPath.XPathNodeIterator
                ' Only the first SubItems child is read. Each SubItem inside it becomes its own
                ' row directly below the item row.
                SubItemsNodeIterator = ItemNav.SelectChildren("SubItems", "")
                SubItemsNodeIterator.MoveNext()
                SubItemNav = SubItemsNodeIterator.Current

                Dim SubItemNodeIterator As Xml.XPath.XPathNodeIterator
                SubItemNodeIterator = SubItemNav.SelectChildren("SubItem", "")

                'Create a item DO object 
                ItemDOTemp = New ItemDO

                'Begin foreach SubItem
                While SubItemNodeIterator.MoveNext()
                    ' A single ItemDO per item is refilled for each sub-item, using codigoFrente
                    ' and the literal "ped". The totalPedidoBruto handed to RowFromItemDO does not
                    ' yet include this item, because its amount is added only after the sub-item
                    ' loop.
                    SubItemNav = SubItemNodeIterator.Current

                    'Filling item DO object 
                    ItemDOTemp.ItemDOFromXml(XMLDoc, SubItemNav, codigoFrente, "ped")

                    'Create a new row for a new subitem
                    RowDetail = Me._Table.AddRow()

                    'Fill the row with Story Details Information of item
                    ItemDOTemp.RowFromItemDO(RowDetail, TableGray, countItem, totalPedidoBruto)

                End While
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'End Detail of an item 
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                'Sumamos
                totalPedidoBruto = totalPedidoBruto + total_bruto_item

                'aumentamos el contador 
                countItem = countItem + 1

            End If
            'End of if for Supplier
        End While


        'End of foreach Row for Article
        RowDetail = Me._Table.AddRow()
        ' The main-items Total row merges cell 0 across columns 0–7 for a right-aligned "Total"
        ' and puts the sum in column 8, under the gross amounts.
        RowDetail.Cells(0).Borders.Visible = False
        RowDetail.Cells(0).AddParagraph("Total")
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        RowDetail.Cells(8).AddParagraph(totalPedidoBruto.ToString("0.00") + " €")

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Begin Foreach per aceesorios
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim AccNodeIterator As Xml.XPath.XPathNodeIterator
        ' Accessories are the children of Items under TopicCode 6 headings, filtered to the same
        ' GSupplier as the main items.
        AccNodeIterator = XMLDoc.Navigator.Select("/Scene/Headings/Heading[@TopicCode='6']/Items/*")

        Dim existAcc As Boolean = False
        Dim jAc As Integer = 0
        While AccNodeIterator.MoveNext()
            ItemNav = AccNodeIterator.Current

            'Filtrar por proveedor
            Dim SupplierId As String
            SupplierId = XMLDoc.GetValue(ItemNav, "SupplierId")

            If SupplierId.CompareTo(GSupplier) = 0 Then

                'Variable Item
                jAc = jAc + 1
                existAcc = True
                Dim reference As String = ItemNav.GetAttribute("Reference", "")
                Dim code As String = ItemNav.GetAttribute("Code", "")
                ' The description is reset for each accessory. If the accessory has no child
                ' elements, it stays empty.
                textDescription = ""

                Dim IItemNav As Xml.XPath.XPathNodeIterator
                ' Only this accessory's own children are read, even where another accessory shares
                ' its reference.
                IItemNav = ItemNav.Select("*")



                ' The description is rebuilt on every child, so only the last child decides. If
                ' that child's Type is 50, the Description gets a "Color:" line; otherwise it is
                ' the plain Description.
                While IItemNav.MoveNext()

                    NavItemNav = IItemNav.Current
                    Dim NavItemType As String
                    NavItemType = NavItemNav.GetAttribute("Type", "")

                    If NavItemType = "50" Then
                        Dim ccode As String = XMLDoc.GetValue(NavItemNav, "Code")
                        Dim cname As String = XMLDoc.GetValue(NavItemNav, "Name")
                        textDescription = XMLDoc.GetValue(ItemNav, "Description") & vbNewLine & "Color: " & ccode & " " & cname

                    Else
                        textDescription = XMLDoc.GetValue(ItemNav, "Description")
                    End If

                End While


                '===========================================================================

                'Calculo Neto y Bruto por Articulo
                Dim itemd_cant_acc As Double
                itemd_cant_acc = XMLDoc.GetValueAsDouble(ItemNav, "Quantity")
                Purchase_price = XMLDoc.GetValueAsDouble(ItemNav, "PurchasePrice")
                'Punto
                Dim anchura As String
                anchura = XMLDoc.GetValue(ItemNav, "Dx")
                ' Before the first matching accessory, a blank borderless row and a bold
                ' "ACCESORIOS" heading row are added once. When no accessory matches, neither row
                ' appears.
                If jAc = 1 Then
                    RowDetail = Me._Table.AddRow()
                    RowDetail.TopPadding = 1.5
                    RowDetail.Borders.Visible = False
                    RowDetail = Me._Table.AddRow()
                    RowDetail.TopPadding = 1.5
                    RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Left
                    RowDetail.Cells(0).AddParagraph("ACCESORIOS")
                    RowDetail.Borders.Visible = False
                    RowDetail.Cells(0).Format.Font.Bold = True
                End If

                'Create Row
                RowDetail = Me._Table.AddRow()
                RowDetail.TopPadding = 1.5

                ' Cells(x) nº 
                RowDetail.Cells(0).Shading.Color = TableGray
                RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Left
                ' Position numbers carry on from the main items, because countItem is never reset.
                RowDetail.Cells(0).AddParagraph(countItem)


                '+ Cells(x) cantidad 
                RowDetail.Cells(1).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(1).AddParagraph(itemd_cant_acc)

                '+ Cells(x) refer  
                RowDetail.Cells(2).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(2).AddParagraph(reference)

                '+ Cells(x) nº de tipo
                RowDetail.Cells(3).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(3).AddParagraph(code)

                '+ Cells(x) bultos
                RowDetail.Cells(4).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(4).AddParagraph("")
                '+ Cells(x) anchura
                RowDetail.Cells(5).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(5).AddParagraph(anchura)
                '+ Cells(x) descripcion
                RowDetail.Cells(6).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(6).AddParagraph(textDescription)

                '+ Cells(x) gm
                RowDetail.Cells(7).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(7).AddParagraph("")

                'Cells(x) bruto 
                Dim total_bruto_item As Double
                total_bruto_item = itemd_cant_acc * Purchase_price

                'Cells(x) bruto 
                RowDetail.Cells(9).Format.Alignment = ParagraphAlignment.Right
                ' Accessory amounts go in column 9, the net column, and are added to both the
                ' accessories total and the supplier total, which only the net discount reduces.
                RowDetail.Cells(9).AddParagraph(total_bruto_item.ToString("0.00"))

                'sumamos
                totalPedidoProveedorBruto = totalPedidoProveedorBruto + total_bruto_item
                totalAccesoriosBruto = totalAccesoriosBruto + total_bruto_item

                'aumentamos el contador 
                countItem = countItem + 1

            End If
            'End of if for Supplier
        End While
        'End of foreach per Row for Accesorios

        If existAcc Then
            ' This row is added only when at least one accessory matched. MergeRight = 8 spans
            ' columns 0–8, so the sum sits in column 9 under the accessory amounts.
            RowDetail = Me._Table.AddRow()

            RowDetail.Cells(0).Borders.Visible = False
            RowDetail.Cells(0).AddParagraph("Total")
            RowDetail.Cells(0).Format.Font.Bold = True
            RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
            RowDetail.Cells(0).MergeRight = 8
            RowDetail.Cells(9).AddParagraph(totalAccesoriosBruto.ToString("0.00") + " €")

        End If

        ' End of Accesorios
        ''======================================================================================

        '''''''''''''''''''''''''''''
        'Electrodomesticos 
        Dim ElectNodeIterator As Xml.XPath.XPathNodeIterator
        ' Appliances come from TopicCode 3 headings and follow the accessory pattern. They use the
        ' same supplier filter, get heading rows before the first match, put their amounts in
        ' column 9, and get a Total row only when something matched.
        ElectNodeIterator = XMLDoc.Navigator.Select("/Scene/Headings/Heading[@TopicCode='3']/Items/*")

        Dim exist As Boolean = False
        Dim i As Integer = 0
        While ElectNodeIterator.MoveNext()
            ItemNav = ElectNodeIterator.Current
            Dim SupplierId As String = XMLDoc.GetValue(ItemNav, "SupplierId")

            If SupplierId.CompareTo(GSupplier) = 0 Then
                i = i + 1
                exist = True
                'Datos del articulo
                Dim reference As String = ItemNav.GetAttribute("Reference", "")
                Dim code As String = ItemNav.GetAttribute("Code", "")
                Dim textD As String = XMLDoc.GetValue(ItemNav, "Description")
                ' Unlike main items and accessories, appliances show their Description only, with
                ' no colour or program lines added.
                Dim itemcant As Double = XMLDoc.GetValueAsDouble(ItemNav, "Quantity")
                Dim itemd_pc As Double = XMLDoc.GetValueAsDouble(ItemNav, "PurchasePrice")

                'Punto
                Dim anchura As String
                anchura = XMLDoc.GetValue(ItemNav, "Dx")

                If i = 1 Then
                    RowDetail = Me._Table.AddRow()
                    RowDetail.TopPadding = 1.5
                    RowDetail.Borders.Visible = False
                    RowDetail = Me._Table.AddRow()
                    RowDetail.TopPadding = 1.5
                    RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Left
                    RowDetail.Cells(0).AddParagraph("ELECTRODOMESTICOS")
                    RowDetail.Borders.Visible = False
                    RowDetail.Cells(0).Format.Font.Bold = True
                End If

                'Create row article electrodomestico
                RowDetail = Me._Table.AddRow()
                RowDetail.TopPadding = 1.5

                ' Cells(x) nº 
                RowDetail.Cells(0).Shading.Color = TableGray
                RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(0).AddParagraph(countItem)

                'Cells(x) cantidad 
                RowDetail.Cells(1).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(1).AddParagraph(itemcant)

                'Cells(x) refer  
                RowDetail.Cells(2).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(2).AddParagraph(reference)

                'Cells(x) nº de tipo
                RowDetail.Cells(3).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(3).AddParagraph(code)

                'Cells(x) bultos
                RowDetail.Cells(4).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(4).AddParagraph("")

                'Cells(x) anchura
                RowDetail.Cells(5).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(5).AddParagraph(anchura)

                'Cells(x) descripcion
                RowDetail.Cells(6).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(6).AddParagraph(textD)

                'Cells(x) gm
                RowDetail.Cells(7).Format.Alignment = ParagraphAlignment.Left
                RowDetail.Cells(7).AddParagraph("")

                'Cells(x) bruto 
                Dim total_bruto_item As Double
                total_bruto_item = itemcant * itemd_pc
                RowDetail.Cells(9).Format.Alignment = ParagraphAlignment.Right
                RowDetail.Cells(9).AddParagraph(total_bruto_item.ToString("0.00"))

                'sumamos
                totalPedidoProveedorBruto = totalPedidoProveedorBruto + total_bruto_item
                totalElectroBruto = totalElectroBruto + total_bruto_item

                countItem = countItem + 1
            End If
        End While
        'End of foreach by row article for electrodomesticos

        '==================================================
        If exist Then
            RowDetail = Me._Table.AddRow()

            RowDetail.Cells(0).Borders.Visible = False
            RowDetail.Cells(0).AddParagraph("Total")
            RowDetail.Cells(0).Format.Font.Bold = True
            RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
            RowDetail.Cells(0).MergeRight = 8
            RowDetail.Cells(9).AddParagraph(totalElectroBruto.ToString("0.00") + " €")
        End If

        ' A borderless empty row closes the item table before the totals table begins.
        RowDetail = Me._Table.AddRow()
        RowDetail.Borders.Visible = False


        '==================================================================================
        'FOOTER
        '==================================================================================
        'Create Subtotal 

        RowDetail = Me._TableTotal.AddRow()
        ' In the first Subtotal row, column 8 holds the gross sum of the main items and column 9
        ' the gross sum of accessories plus appliances.
        RowDetail.Cells(0).Borders.Visible = False
        RowDetail.Cells(0).AddParagraph("Subtotal")
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        RowDetail.Cells(8).AddParagraph(totalPedidoBruto.ToString("0.00") + " €")
        RowDetail.Cells(9).AddParagraph(totalPedidoProveedorBruto.ToString("0.00") + " €")

        '=========================================================================================
        ' Calculo de los descuentos
        '=========================================================================================
        total_descuento_planificacion = GDescuentoPlanificacion * totalPedidoBruto
        ' The discounts cascade on the main-item gross. Planning comes off first, the gross
        ' discount is taken from what remains, and the model discount from what remains after
        ' both. For example, gross 1000 with factors 0.10, 0.20 and 0.05 gives 100, then 900 ×
        ' 0.20 = 180, then 720 × 0.05 = 36, leaving 684.
        total_descuento_bruto = totalPedidoBruto * (1 - GDescuentoPlanificacion) * GDescuentoBruto

        'Calculo del descuento por modelo solo operando sobre el neto
        If GModelForDiscount Then
            total_descuento_modelo = (totalPedidoBruto - total_descuento_planificacion - total_descuento_bruto) * GDescuentoPorModelos
        Else
            total_descuento_modelo = 0.0
        End If
        ' The net discount applies only to the accessories and appliances sum. For example, 200 at
        ' 0.10 takes off 20 and leaves 180. total_neto_total then adds both sides: 684 + 180 =
        ' 864.
        total_descuento_neto = totalPedidoProveedorBruto * GDescuentoNeto
        total_neto_int = totalPedidoBruto - total_descuento_planificacion - total_descuento_bruto - total_descuento_modelo
        total_neto_ext = totalPedidoProveedorBruto - total_descuento_neto

        total_neto_total = total_neto_int + total_neto_ext
        '**********************************************************************************************
        'Create Row 
        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Cells(0).Borders.Visible = False
        ' The percentage labels come from the *Texto globals, not from the numeric factors used in
        ' the calculation, so each label and its amount come from separate values.
        RowDetail.Cells(0).AddParagraph(String.Format("Desc. Planificación {0}%", GDescuentoPlanificacionTexto))
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        RowDetail.Cells(8).AddParagraph(total_descuento_planificacion.ToString("0.00") + " €")

        'Create footer descuento bruto
        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Cells(0).Borders.Visible = False
        RowDetail.Cells(0).AddParagraph(String.Format("Descuento Bruto {0}%", GDescuentoBrutoTexto))
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        RowDetail.Cells(8).AddParagraph(total_descuento_bruto.ToString("0.00") + " €")

        'Create footer descuento basico

        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Cells(0).Borders.Visible = False
        ' This row is added whether or not the model qualifies for the discount. When
        ' GModelForDiscount is False, it shows 0.00.
        RowDetail.Cells(0).AddParagraph(String.Format("Desc. Básico Bruto {0}%", GDescuentoPorModelosTexto))
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        RowDetail.Cells(8).AddParagraph(total_descuento_modelo.ToString("0.00") + " €")

        'Create footer Descuento 

        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Cells(0).Borders.Visible = False
        RowDetail.Cells(0).AddParagraph(String.Format("Desc. Neto {0}%", GDescuentoNetoTexto))
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        ' The net discount is written in column 9, beside the accessory and appliance amounts it
        ' was taken from.
        RowDetail.Cells(9).AddParagraph(total_descuento_neto.ToString("0.00") + " €")

        '*************************************************************************************************
        'Create Row 
        RowDetail = Me._TableTotal.AddRow()
        ' Empty borderless rows act as spacers between the discount rows, the net subtotal and the
        ' final total.
        RowDetail.Borders.Visible = False

        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Cells(0).Borders.Visible = False
        RowDetail.Cells(0).AddParagraph("Subtotal")
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        ' In the net Subtotal row, column 8 shows the main items after the three cascading
        ' discounts, and column 9 shows accessories and appliances after the net discount.
        RowDetail.Cells(8).AddParagraph(total_neto_int.ToString("0.00") + " €")

        RowDetail.Cells(9).AddParagraph(total_neto_ext.ToString("0.00") + " €")
        '*************************************************************************************************
        'Create Row 
        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Borders.Visible = False

        RowDetail = Me._TableTotal.AddRow()
        RowDetail.Cells(0).Borders.Visible = False
        RowDetail.Cells(0).AddParagraph("Total")
        RowDetail.Cells(0).Format.Font.Bold = True
        RowDetail.Cells(0).Format.Alignment = ParagraphAlignment.Right
        RowDetail.Cells(0).MergeRight = 7
        ' The final total in column 9 is the sum of the two net subtotals.
        RowDetail.Cells(9).AddParagraph(total_neto_total.ToString("0.00") + " €")

    End Sub
End Class
