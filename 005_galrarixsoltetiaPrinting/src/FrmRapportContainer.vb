' Displays rental lists, statistics, accounting exports, invoices, quotes, credit notes and rental
' contracts through the local RDLC viewer ReportViewer1, and also writes the invoice, quote,
' credit-note and contract documents to PDF files. AfficheRapport is the only public method. It
' switches on the RapportData's TypeRapport and hands the whole object to one private method per
' layout. Each of those methods resets the viewer, selects an embedded .rdlc resource, wraps
' RapportData and its line lists in BindingSources registered under the dataset names the layout
' declares, and refreshes the display. The PDF methods then render the same LocalReport to bytes,
' ask PdfTools for a path built from a prefix and a document number, write the file and open it,
' with a warning box when no path comes back or the write fails. ReportViewer1 is shared state:
' every report method starts with Reset, so only the last report requested stays loaded.
Imports galrarix.soltetia.CoreStd

Public Class FrmRapportContainer

    ''' <summary>
    ''' Filled by CreateAccessoireList, which appends three items per call without clearing the
    ''' list, so two calls leave six entries with repeated ids.
    ''' </summary>
    Dim m_listAccessoires As New AccessoireList()
    ''' <summary>
    ''' Receives the table built by CreateDataSet. Each call adds another table rather than
    ''' replacing the earlier one, so the DataSet's table count grows by one per call.
    ''' </summary>
    Dim m_ds1 As New DataSet

    ''' <summary>
    ''' The viewer renders its PDF through PDFsharp, which needs the font resolver first.
    ''' </summary>
    Shared Sub New()
        ' A shared constructor runs once per application domain, before the first
        ' FrmRapportContainer is created or any shared member is used. The resolver is therefore
        ' installed before any Render("PDF") call in this class can run.
        LiberationFontResolver.Installe()
    End Sub


    Private Sub FrmRapportContainer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Builds three Accessoire objects with ids 1, 2 and 3, each with matching label, reference and
    ''' remark and all with Fonctionnel set to True, and appends them in that order. When the list
    ''' starts empty, the items sit at positions 0, 1 and 2 with ids 1, 2 and 3.
    ''' </summary>
    Private Sub CreateAccessoireList()
        Dim _a1 As New Accessoire()
        _a1.idAcccessoire = 1
        _a1.Libelle = "Accessoire 1"
        _a1.Reference = "REF-001"
        _a1.Remarque = "Remarque 1"
        _a1.Fonctionnel = True

        Dim _a2 As New Accessoire()
        _a2.idAcccessoire = 2
        _a2.Libelle = "Accessoire 2"
        _a2.Reference = "REF-002"
        _a2.Remarque = "Remarque 2"
        _a2.Fonctionnel = True

        Dim _a3 As New Accessoire()
        _a3.idAcccessoire = 3
        _a3.Libelle = "Accessoire 3"
        _a3.Reference = "REF-003"
        _a3.Remarque = "Remarque 3"
        _a3.Fonctionnel = True

        m_listAccessoires.Add(_a1)
        m_listAccessoires.Add(_a2)
        m_listAccessoires.Add(_a3)

    End Sub

    ''' <summary>
    ''' Builds an untyped DataTable with three columns (ID as Int32, Name and Couleur as String),
    ''' adds two rows and attaches the table to m_ds1. The table has no name, so the DataSet gives
    ''' it a default table name when it is added.
    ''' </summary>
    Private Sub CreateDataSet()
        Dim _dt As New DataTable()
        Dim _row As DataRow

        Dim _col As DataColumn
        ' Type.GetType with the full framework name makes the column typed. ID cells therefore
        ' hold Int32 values, and assigning a value that cannot convert to Int32 throws when the
        ' cell is set.
        _col = New DataColumn("ID", Type.GetType("System.Int32"))
        Dim _col2 As New DataColumn("Name", Type.GetType("System.String"))
        Dim _col3 As New DataColumn("Couleur", Type.GetType("System.String"))

        _dt.Columns.Add(_col)
        _dt.Columns.Add(_col2)
        _dt.Columns.Add(_col3)

        ' NewRow only creates a row shaped to the table's columns. The row joins the table at
        ' Rows.Add, so without that call the table would keep one row fewer.
        _row = _dt.NewRow()
        _row("ID") = 1
        _row("Name") = "Name1"
        _row("Couleur") = "Couleur1"
        _dt.Rows.Add(_row)

        ' The variable now points to a second, separate row object. The first row is already
        ' stored in the table, so reassigning the reference leaves it unchanged.
        _row = _dt.NewRow()
        _row("ID") = 2
        _row("Name") = "Name2"
        _row("Couleur") = "Couleur2"
        _dt.Rows.Add(_row)

        ' A DataTable can belong to only one DataSet at a time. A fresh table is created on each
        ' call, so this Add does not clash with a table added by an earlier call.
        m_ds1.Tables.Add(_dt)

    End Sub

    ''' <summary>
    ''' Maps each EditionTypeEnum value to the method that owns its layout. Invoices, quotes and
    ''' credit notes share one method per layout version: Facture2018_v3, Devis2018_v3 and
    ''' Avoir2018_v3 all go to the v3 PDF method, which reads TypeRapport again to choose the file
    ''' prefix. There is no Case Else, so a value not listed here leaves the viewer unchanged and
    ''' writes no file.
    ''' </summary>
    Public Sub AfficheRapport(ByVal _data As RapportData)


        ' Reading TypeRapport requires a non-Nothing argument; passing Nothing throws
        ' NullReferenceException here, before any report is touched.
        Select Case _data.TypeRapport
            Case EditionTypeEnum.ListeDesLocations
                AfficheRapportListeLocation(_data)

            Case EditionTypeEnum.ListeDesLocationAvecDetailClient
                AfficheRapportListeLocationParIem(_data)

            Case EditionTypeEnum.ListeDesLivraisons
                AfficheRapportListeLivraisons(_data)

            Case EditionTypeEnum.StatFrequenceLocation
                AfficheRapportFrequenceLocationItem(_data)

            Case EditionTypeEnum.ListeEmplacementItem
                AfficheRapportEmplacementItem(_data)

            ' The version suffix v1 to v4 selects the .rdlc layout. The document kind (invoice,
            ' quote or credit note) only changes the prefix of the saved file name, not the layout
            ' used.
            Case EditionTypeEnum.Facture2018_v1
                AfficheRapportFacture2018_PDF(data:=_data)

            ' VB resolves identifiers without regard to case, so this _V2_PDF call reaches the
            ' method declared as AfficheRapportFacture2018_v2_PDF. The same holds for the _V3 and
            ' _V4 calls.
            Case EditionTypeEnum.Facture2018_v2
                AfficheRapportFacture2018_V2_PDF(data:=_data)

            Case EditionTypeEnum.Facture2018_v3
                AfficheRapportFacture2018_V3_PDF(data:=_data)

            Case EditionTypeEnum.Facture2018_v4
                AfficheRapportFacture2018_V4_PDF(data:=_data)

            ' Quotes reuse the v1 invoice method unchanged. The Devis prefix comes from that
            ' method's own switch on TypeRapport.
            Case EditionTypeEnum.Devis2018_v1
                AfficheRapportFacture2018_PDF(data:=_data)

            Case EditionTypeEnum.Devis2018_v2
                AfficheRapportFacture2018_V2_PDF(data:=_data)

            Case EditionTypeEnum.Devis2018_v3
                AfficheRapportFacture2018_V3_PDF(data:=_data)

            Case EditionTypeEnum.Devis2018_v4
                AfficheRapportFacture2018_V4_PDF(data:=_data)

            ' Credit notes follow the same pattern. Avoir2018_v1 goes to the v1 method and yields
            ' file names starting with Avoir.
            Case EditionTypeEnum.Avoir2018_v1
                AfficheRapportFacture2018_PDF(data:=_data)

            Case EditionTypeEnum.Avoir2018_v2
                AfficheRapportFacture2018_V2_PDF(data:=_data)

            Case EditionTypeEnum.Avoir2018_v3
                AfficheRapportFacture2018_V3_PDF(data:=_data)

            Case EditionTypeEnum.Avoir2018_v4
                AfficheRapportFacture2018_V4_PDF(data:=_data)


            ' The four contract cases choose between the standard and travel layouts, each with or
            ' without general conditions. All four save under the same Contrat_loc prefix.
            Case EditionTypeEnum.ContratLocTravel2018
                AfficheRapportContratLocTravel2018_PDF(data:=_data) 'VERSION AVEC CONDITIONS GENERALES

            Case EditionTypeEnum.ContratLocTravel2018_sans_CG
                AfficheRapportContratLocTravel2018SansCG_PDF(data:=_data) 'VERSION sans conditions Generales

            Case EditionTypeEnum.ContratLoc2018
                AfficheRapportContratLoc2018_PDF(data:=_data) 'VERSION AVEC CONDITIONS GENERALES

            Case EditionTypeEnum.ContratLoc2018_sans_CG
                AfficheRapportContratLoc2018SansCG_PDF(data:=_data) 'VERSION sans conditions Generales

            ' Both export types are shown only in the viewer; neither path renders or writes a PDF
            ' file.
            Case EditionTypeEnum.ExportEcritureComptable
                AfficheRapportEcritureComptable(data:=_data)

            Case EditionTypeEnum.ExportFactEntete
                AfficheRapportExportFacture(data:=_data)

        End Select


    End Sub

    ''' <summary>
    ''' Loads the rental list layout and binds two sources: the line list under
    ''' DataSetLigneLocEntre2Date, and the RapportData object itself under DataSetRapportData for
    ''' header fields. Nothing is written to disk; the result stays in ReportViewer1 for on-screen
    ''' use.
    ''' </summary>
    Private Sub AfficheRapportListeLocation(ByVal data As RapportData)
        ' Reset drops the previous report definition and its data sources. Without it, the
        ' DataSources.Add calls below would stack onto sources left by an earlier report with the
        ' same names.
        ReportViewer1.Reset()
        ' The resource name is the project namespace followed by the .rdlc file name. If the file
        ' is renamed or not compiled as an embedded resource, the layout cannot be found when the
        ' report is processed.
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptListeLocation.rdlc"

        ' This DataSet holds no tables; only its name string is used. That string must equal the
        ' dataset name declared inside the .rdlc, or the report reports a missing data source.
        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLocEntre2Date"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        ' A BindingSource over the LigneRapportList lets the report enumerate each line as one
        ' row. Report fields map to the public properties of the line objects.
        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        ' Wrapping a single RapportData object gives a one-item list, so layout expressions can
        ' read its properties as the first row of DataSetRapportData.
        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        ' ReportDataSource pairs a dataset name with the object data. The report matches sources
        ' by that name, so the order of the Add calls below does not matter.
        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)

        ' RefreshReport processes the layout with the sources above and displays it. A missing or
        ' misnamed source surfaces as a processing error shown in the viewer area.
        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Same steps as AfficheRapportListeLocation, using the RptListeLocParItem layout. It binds
    ''' under the same two dataset names, so this layout must also declare DataSetLigneLocEntre2Date
    ''' and DataSetRapportData.
    ''' </summary>
    Private Sub AfficheRapportListeLocationParIem(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptListeLocParItem.rdlc"

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLocEntre2Date"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)

        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Delivery list: the lines are published as DataSetLigneLivraisons. This layout's dataset must
    ''' carry exactly that name, not the one used by the rental lists.
    ''' </summary>
    Private Sub AfficheRapportListeLivraisons(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptListeLivraison.rdlc"

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLivraisons"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)

        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Rental frequency statistics: the same ListeLigneRapport property is bound, here under
    ''' DataSetLigneFrequenceItemLouer. The lines the caller puts there must expose the fields this
    ''' layout reads.
    ''' </summary>
    Private Sub AfficheRapportFrequenceLocationItem(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptStatFrequenceLocationItem.rdlc"

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneFrequenceItemLouer"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)

        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Item location list: the lines are bound as DataSetLigneEmplacements, with the header object
    ''' alongside as in the other list reports.
    ''' </summary>
    Private Sub AfficheRapportEmplacementItem(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptListeEmplacementItem.rdlc"

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneEmplacements"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)

        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Loads the same v1 layout with the same three bindings as AfficheRapportFacture2018_PDF, but
    ''' stops after RefreshReport and saves nothing.
    ''' </summary>
    Private Sub AfficheRapportFacture2018(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptFacture2018.rdlc"
        ' Allows the layout to show images referenced by an external path or URL. When this is
        ' False, such images are not rendered.
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLignesFacture"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLignesDetailTva"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        ' The tax detail dictionary is bound directly. The BindingSource enumerates it as
        ' key/value pairs, so the layout reads each entry through Key and Value fields, in the
        ' order the dictionary enumerates them.
        Dim DataSouce_DetailTva As New BindingSource()
        Dim listeDetailTva As Dictionary(Of Decimal, Decimal) = data.DicoDetailsTauxTva
        DataSouce_DetailTva.DataSource = listeDetailTva

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, DataSouce_DetailTva)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)

        ReportViewer1.RefreshReport()

    End Sub


    ''' <summary>
    ''' v1 layout for invoices, quotes and credit notes. It shows the report in the viewer, renders
    ''' the same LocalReport to PDF bytes, writes those bytes to a path from PdfTools and opens the
    ''' file.
    ''' </summary>
    Private Sub AfficheRapportFacture2018_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptFacture2018.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLignesFacture"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLignesDetailTva"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        ' Three sources here instead of two: the lines, the tax-rate breakdown and the header. The
        ' v1 layout must declare all three dataset names.
        Dim DataSouce_DetailTva As New BindingSource()
        Dim listeDetailTva As Dictionary(Of Decimal, Decimal) = data.DicoDetailsTauxTva
        DataSouce_DetailTva.DataSource = listeDetailTva

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, DataSouce_DetailTva)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)

        ' The viewer display and the PDF export both come from the same LocalReport and data
        ' sources, so the saved file matches what is shown on screen.
        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' Render returns the whole PDF as one byte array. Nothing as device info keeps the
        ' renderer's default page settings, and the ByRef arguments receive the MIME type,
        ' encoding, extension, stream ids and warnings, none of which are read afterwards. A
        ' processing error here propagates out of the method, because the Try below only covers
        ' the write and the display.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)

        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        Dim filename As String = ""
        ' The prefix follows the document kind. For example, Devis2018_v1 with NumFacture "123"
        ' gives the base name Devis_123. Only the three v1 values are listed, so the method relies
        ' on AfficheRapport sending it v1 types; any other type leaves the prefix empty and would
        ' give _123.
        Select Case data.TypeRapport
            Case EditionTypeEnum.Avoir2018_v1
                filename = "Avoir"
            Case EditionTypeEnum.Devis2018_v1
                filename = "Devis"
            Case EditionTypeEnum.Facture2018_v1
                filename = "Facture"
        End Select
        ' VB string comparison treats Nothing as equal to String.Empty, so a missing number
        ' behaves like an empty one and the base name stays the bare prefix, such as Facture.
        If data.NumFacture <> String.Empty Then
            'on ajoute le n° de facture/devis au nom de fichier
            filename = filename + "_" + data.NumFacture
        End If

        ' PdfTools builds the full path from the base name. An empty result means there is nowhere
        ' to save and leads to the warning in the Else branch.
        pathfile = _pdftool.GetPathForSavePdf(filename)


        ' Because of VB string comparison, a Nothing path also counts as empty here and takes the
        ' Else branch.
        If pathfile <> "" Then
            Try
                ' FileMode.Create overwrites an existing file at the same path or creates a new
                ' one, so saving invoice 123 twice replaces the first PDF. If another program
                ' holds the file open, this constructor throws and the Catch shows the
                ' locked-document warning.
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                ' Displaying the document also sits inside the Try, so a failure while opening the
                ' PDF produces the same locked-document message even though the file was already
                ' written.
                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                ' Every exception type lands here, whether from opening the stream, writing or
                ' displaying. The message does not tell these causes apart.
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            ' Reached when PdfTools returned no path. The rendered bytes are discarded and no file
            ' is written.
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' v2 layout for invoices, quotes and credit notes. The bindings and save steps are identical
    ''' to the v1 method; only the .rdlc resource and the enum values recognised for the prefix
    ''' differ.
    ''' </summary>
    Private Sub AfficheRapportFacture2018_v2_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptFacture2018_v2.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLignesFacture"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLignesDetailTva"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSouce_DetailTva As New BindingSource()
        Dim listeDetailTva As Dictionary(Of Decimal, Decimal) = data.DicoDetailsTauxTva
        DataSouce_DetailTva.DataSource = listeDetailTva

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, DataSouce_DetailTva)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' The PDF is rendered from the same three sources registered above, so the saved file
        ' reflects exactly the RapportData passed in.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)

        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        Dim filename As String = ""
        ' Only the v2 values are listed. For example, Avoir2018_v2 with NumFacture "A9" gives the
        ' base name Avoir_A9; a Nothing or empty number leaves just Avoir.
        Select Case data.TypeRapport
            Case EditionTypeEnum.Avoir2018_v2
                filename = "Avoir"
            Case EditionTypeEnum.Devis2018_v2
                filename = "Devis"
            Case EditionTypeEnum.Facture2018_v2
                filename = "Facture"
        End Select
        If data.NumFacture <> String.Empty Then
            'on ajoute le n° de facture/devis au nom de fichier
            filename = filename + "_" + data.NumFacture
        End If

        ' The base name carries no extension or folder; any directory or extension in the final
        ' path comes from PdfTools.
        pathfile = _pdftool.GetPathForSavePdf(filename)


        If pathfile <> "" Then
            Try
                ' Opening with FileMode.Create truncates any existing file first, so a shorter PDF
                ' never keeps trailing bytes from a longer earlier one.
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            ' This branch only informs the user; the method returns normally and the viewer still
            ' shows the rendered document.
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' v3 layout for invoices, quotes and credit notes. It follows the same display, render and
    ''' save sequence as the v1 and v2 methods, using RptFacture2018_v3.rdlc.
    ''' </summary>
    Private Sub AfficheRapportFacture2018_v3_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptFacture2018_v3.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLignesFacture"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLignesDetailTva"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        ' The tax breakdown source is named DataSetLignesDetailTva in all four invoice layouts, so
        ' each .rdlc version must declare that same name.
        Dim DataSouce_DetailTva As New BindingSource()
        Dim listeDetailTva As Dictionary(Of Decimal, Decimal) = data.DicoDetailsTauxTva
        DataSouce_DetailTva.DataSource = listeDetailTva

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, DataSouce_DetailTva)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' Rendering happens right after RefreshReport on the same thread. The export does not wait
        ' for the viewer display; it processes the report itself.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)

        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        Dim filename As String = ""
        ' Only the v3 values are listed. For example, Facture2018_v3 with NumFacture "2024-07"
        ' gives Facture_2024-07.
        Select Case data.TypeRapport
            Case EditionTypeEnum.Avoir2018_v3
                filename = "Avoir"
            Case EditionTypeEnum.Devis2018_v3
                filename = "Devis"
            Case EditionTypeEnum.Facture2018_v3
                filename = "Facture"
        End Select
        If data.NumFacture <> String.Empty Then
            'on ajoute le n° de facture/devis au nom de fichier
            filename = filename + "_" + data.NumFacture
        End If

        ' The same base name is passed whether the document is new or a reprint, so a reprint
        ' targets the path of the earlier file unless PdfTools returns something else.
        pathfile = _pdftool.GetPathForSavePdf(filename)


        If pathfile <> "" Then
            Try
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                ' Reached only when all bytes were written and the stream closed, so the viewer
                ' opens a complete file.
                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' v4 layout for invoices, quotes and credit notes, using RptFacture2018_v4.rdlc, with the same
    ''' three sources and save steps as the other versions.
    ''' </summary>
    Private Sub AfficheRapportFacture2018_v4_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptFacture2018_v4.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLignesFacture"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLignesDetailTva"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSouce_DetailTva As New BindingSource()
        Dim listeDetailTva As Dictionary(Of Decimal, Decimal) = data.DicoDetailsTauxTva
        DataSouce_DetailTva.DataSource = listeDetailTva

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, DataSouce_DetailTva)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' The output arrays and strings start as Nothing and are filled by Render through ByRef
        ' parameters.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)

        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        Dim filename As String = ""
        ' Only the v4 values are listed; for example, Devis2018_v4 with an empty NumFacture gives
        ' the base name Devis.
        Select Case data.TypeRapport
            Case EditionTypeEnum.Avoir2018_v4
                filename = "Avoir"
            Case EditionTypeEnum.Devis2018_v4
                filename = "Devis"
            Case EditionTypeEnum.Facture2018_v4
                filename = "Facture"
        End Select
        If data.NumFacture <> String.Empty Then
            'on ajoute le n° de facture/devis au nom de fichier
            filename = filename + "_" + data.NumFacture
        End If

        ' Any characters in NumFacture pass straight into the base name; nothing in this method
        ' alters them.
        pathfile = _pdftool.GetPathForSavePdf(filename)


        If pathfile <> "" Then
            Try
                ' A file held open by a PDF reader typically makes this open fail. The user then
                ' sees the locked-document warning, and the earlier file stays as it was.
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Accounting entries: binds the lines as DataSetLignesEcriture plus the header object, enables
    ''' external images and only shows the result. The local is named rd3, but it is the second of
    ''' two sources added.
    ''' </summary>
    Private Sub AfficheRapportEcritureComptable(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptEcritureComptable.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLignesEcriture"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd3)

        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Invoice export: binds the lines under DataSetRapportLigne, a different name from the other
    ''' list layouts, and shows them without writing a file.
    ''' </summary>
    Private Sub AfficheRapportExportFacture(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptExportFactures.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetRapportLigne"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        Dim dataSourceListe = New BindingSource()
        Dim liste As LigneRapportList = data.ListeLigneRapport
        dataSourceListe.DataSource = liste

        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListe)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)

        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Rental contract with general conditions. Binds four line lists from RapportData (location,
    ''' delivery, complement and consolidated article lines) plus the header object, shows the
    ''' report, renders it to PDF and saves it as Contrat_loc followed by the master contract
    ''' number.
    ''' </summary>
    Private Sub AfficheRapportContratLoc2018_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptContratLoc.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLocation"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLigneLivraison"

        Dim ds3 As New DataSet()
        ds3.DataSetName = "DataSetLigneComplement"

        Dim ds4 As New DataSet()
        ds4.DataSetName = "DataSetLigneConsolidee"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        'Liste location
        Dim dataSourceListeLoc = New BindingSource()
        ' Each of the four lists feeds its own dataset, so the layout can lay them out as separate
        ' tables from one RapportData.
        Dim listeLoc As LigneRapportList = data.ListLigneContratLoc_Location
        dataSourceListeLoc.DataSource = listeLoc

        'Liste livraison
        Dim dataSourceListeLivraison = New BindingSource()
        Dim listeLivraison As LigneRapportList = data.ListLigneContratLoc_Livraison
        dataSourceListeLivraison.DataSource = listeLivraison

        'Liste Complement
        Dim dataSourceListeComplement = New BindingSource()
        Dim listeComplement As LigneRapportList = data.ListLigneContratLoc_Complement
        dataSourceListeComplement.DataSource = listeComplement

        'Liste Article Consolidee
        Dim dataSourceListeArticleCons = New BindingSource()
        Dim listeArticleCons As LigneRapportList = data.ListLigneContratLoc_Consolidees
        dataSourceListeArticleCons.DataSource = listeArticleCons

        'Rapport Data
        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        ' Five sources, one per dataset name the contract layout declares. If one is left out,
        ' processing fails when the layout reaches the table that uses it.
        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListeLoc)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, dataSourceListeLivraison)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(ds3.DataSetName, dataSourceListeComplement)
        Dim rd4 As New Microsoft.Reporting.WinForms.ReportDataSource(ds4.DataSetName, dataSourceListeArticleCons)
        Dim rd5 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)
        ReportViewer1.LocalReport.DataSources.Add(rd4)
        ReportViewer1.LocalReport.DataSources.Add(rd5)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' The contract PDF is rendered from the five sources above, so what is saved matches the
        ' on-screen contract.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)


        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        ' Contract files use the fixed prefix Contrat_loc instead of one taken from TypeRapport.
        ' Master contract number "C15" gives Contrat_loc_C15, and an empty or Nothing number
        ' leaves Contrat_loc.
        Dim filename As String = "Contrat_loc"
        If data.NumMasterContratLocation <> String.Empty Then
            'on ajoute le n° de contrat au nom de fichier
            filename = filename + "_" + data.NumMasterContratLocation
        End If

        'On recupere le chemin d'enregistrement du fichier PDF
        pathfile = _pdftool.GetPathForSavePdf(filename)

        ' As in the invoice methods, an empty or Nothing path from PdfTools skips the write and
        ' shows the warning instead.
        If pathfile <> "" Then
            Try
                'On ecrit le fichiier PDF
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                ' The whole rendered array is written in one call, from offset 0 to bytes.Length.
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                'on affiche le document PDF
                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                ' The file may have been written before the failure if the exception came from
                ' displaying the PDF; the message is the same either way.
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Travel contract with general conditions, using RptContratLocTravel. The five bindings and
    ''' save steps match AfficheRapportContratLoc2018_PDF, and the base name is also Contrat_loc, so
    ''' the travel and standard contracts for one number get the same base name.
    ''' </summary>
    Private Sub AfficheRapportContratLocTravel2018_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptContratLocTravel.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLocation"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLigneLivraison"

        Dim ds3 As New DataSet()
        ds3.DataSetName = "DataSetLigneComplement"

        Dim ds4 As New DataSet()
        ds4.DataSetName = "DataSetLigneConsolidee"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        'Liste location
        Dim dataSourceListeLoc = New BindingSource()
        ' The same four RapportData lists feed the travel layout, so the caller fills them
        ' identically for both contract families.
        Dim listeLoc As LigneRapportList = data.ListLigneContratLoc_Location
        dataSourceListeLoc.DataSource = listeLoc

        'Liste livraison
        Dim dataSourceListeLivraison = New BindingSource()
        Dim listeLivraison As LigneRapportList = data.ListLigneContratLoc_Livraison
        dataSourceListeLivraison.DataSource = listeLivraison

        'Liste Complement
        Dim dataSourceListeComplement = New BindingSource()
        Dim listeComplement As LigneRapportList = data.ListLigneContratLoc_Complement
        dataSourceListeComplement.DataSource = listeComplement

        'Liste Article Consolidee
        Dim dataSourceListeArticleCons = New BindingSource()
        Dim listeArticleCons As LigneRapportList = data.ListLigneContratLoc_Consolidees
        dataSourceListeArticleCons.DataSource = listeArticleCons

        'Rapport Data
        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListeLoc)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, dataSourceListeLivraison)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(ds3.DataSetName, dataSourceListeComplement)
        Dim rd4 As New Microsoft.Reporting.WinForms.ReportDataSource(ds4.DataSetName, dataSourceListeArticleCons)
        Dim rd5 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)
        ReportViewer1.LocalReport.DataSources.Add(rd4)
        ReportViewer1.LocalReport.DataSources.Add(rd5)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' Render runs after the viewer refresh and uses the travel layout loaded above, not the
        ' standard contract one.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)


        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        ' Same naming rule as the standard contract: the prefix plus an underscore and
        ' NumMasterContratLocation when that number is not empty.
        Dim filename As String = "Contrat_loc"
        If data.NumMasterContratLocation <> String.Empty Then
            'on ajoute le n° de contrat au nom de fichier
            filename = filename + "_" + data.NumMasterContratLocation
        End If

        'On recupere le chemin d'enregistrement du fichier PDF
        pathfile = _pdftool.GetPathForSavePdf(filename)

        If pathfile <> "" Then
            Try
                'On ecrit le fichiier PDF
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                ' FileMode.Create was used to open the stream, so these bytes replace any earlier
                ' contract PDF at the same path.
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                'on affiche le document PDF
                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub
    ''' <summary>
    ''' Standard contract without the general conditions, using RptContratLocSansCG. The data
    ''' binding and saving match the version with conditions, so both versions produce the same base
    ''' file name for a given contract number.
    ''' </summary>
    Private Sub AfficheRapportContratLoc2018SansCG_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptContratLocSansCG.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLocation"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLigneLivraison"

        Dim ds3 As New DataSet()
        ds3.DataSetName = "DataSetLigneComplement"

        Dim ds4 As New DataSet()
        ds4.DataSetName = "DataSetLigneConsolidee"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        'Liste location
        Dim dataSourceListeLoc = New BindingSource()
        Dim listeLoc As LigneRapportList = data.ListLigneContratLoc_Location
        dataSourceListeLoc.DataSource = listeLoc

        'Liste livraison
        Dim dataSourceListeLivraison = New BindingSource()
        Dim listeLivraison As LigneRapportList = data.ListLigneContratLoc_Livraison
        dataSourceListeLivraison.DataSource = listeLivraison

        'Liste Complement
        Dim dataSourceListeComplement = New BindingSource()
        Dim listeComplement As LigneRapportList = data.ListLigneContratLoc_Complement
        dataSourceListeComplement.DataSource = listeComplement

        'Liste Article Consolidee
        Dim dataSourceListeArticleCons = New BindingSource()
        Dim listeArticleCons As LigneRapportList = data.ListLigneContratLoc_Consolidees
        dataSourceListeArticleCons.DataSource = listeArticleCons

        'Rapport Data
        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        ' The dataset names are the same as in the version with conditions, so this layout must
        ' declare the same five names to receive the data.
        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListeLoc)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, dataSourceListeLivraison)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(ds3.DataSetName, dataSourceListeComplement)
        Dim rd4 As New Microsoft.Reporting.WinForms.ReportDataSource(ds4.DataSetName, dataSourceListeArticleCons)
        Dim rd5 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)
        ReportViewer1.LocalReport.DataSources.Add(rd4)
        ReportViewer1.LocalReport.DataSources.Add(rd5)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' The PDF bytes come from the layout without the general conditions; layout choice is the
        ' only difference from the version with them.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)


        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        ' Contract number "C15" again gives Contrat_loc_C15, the same base name as the version
        ' with conditions. Saving one after the other to the same path leaves only the last one
        ' written.
        Dim filename As String = "Contrat_loc"
        If data.NumMasterContratLocation <> String.Empty Then
            'on ajoute le n° de contrat au nom de fichier
            filename = filename + "_" + data.NumMasterContratLocation
        End If

        'On recupere le chemin d'enregistrement du fichier PDF
        pathfile = _pdftool.GetPathForSavePdf(filename)

        ' A Nothing or empty path ends the method with the warning; the rendered document stays
        ' visible in the viewer.
        If pathfile <> "" Then
            Try
                'On ecrit le fichiier PDF
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                ' Bytes are written in full before the stream is closed and the document opened
                ' below.
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                'on affiche le document PDF
                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                ' Shown for any exception raised while writing or opening the file.
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Travel contract without the general conditions, using RptContratLocTravelSansCG, with the
    ''' same five sources, PDF rendering and save sequence as the other three contract methods.
    ''' </summary>
    Private Sub AfficheRapportContratLocTravel2018SansCG_PDF(ByVal data As RapportData)
        ReportViewer1.Reset()
        ' The embedded resource name must match this .rdlc exactly; the four contract variants
        ' differ only in this string.
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "galrarix.soltetia.Printing.RptContratLocTravelSansCG.rdlc"
        Me.ReportViewer1.LocalReport.EnableExternalImages = True

        Dim ds1 As New DataSet()
        ds1.DataSetName = "DataSetLigneLocation"

        Dim ds2 As New DataSet()
        ds2.DataSetName = "DataSetLigneLivraison"

        Dim ds3 As New DataSet()
        ds3.DataSetName = "DataSetLigneComplement"

        Dim ds4 As New DataSet()
        ds4.DataSetName = "DataSetLigneConsolidee"

        Dim _ds As New DataSet()
        _ds.DataSetName = "DataSetRapportData"

        'Liste location
        Dim dataSourceListeLoc = New BindingSource()
        Dim listeLoc As LigneRapportList = data.ListLigneContratLoc_Location
        dataSourceListeLoc.DataSource = listeLoc

        'Liste livraison
        Dim dataSourceListeLivraison = New BindingSource()
        Dim listeLivraison As LigneRapportList = data.ListLigneContratLoc_Livraison
        dataSourceListeLivraison.DataSource = listeLivraison

        'Liste Complement
        Dim dataSourceListeComplement = New BindingSource()
        Dim listeComplement As LigneRapportList = data.ListLigneContratLoc_Complement
        dataSourceListeComplement.DataSource = listeComplement

        'Liste Article Consolidee
        Dim dataSourceListeArticleCons = New BindingSource()
        Dim listeArticleCons As LigneRapportList = data.ListLigneContratLoc_Consolidees
        dataSourceListeArticleCons.DataSource = listeArticleCons

        'Rapport Data
        Dim DataSource_RapportData = New BindingSource()
        DataSource_RapportData.DataSource = data

        Dim rd1 As New Microsoft.Reporting.WinForms.ReportDataSource(ds1.DataSetName, dataSourceListeLoc)
        Dim rd2 As New Microsoft.Reporting.WinForms.ReportDataSource(ds2.DataSetName, dataSourceListeLivraison)
        Dim rd3 As New Microsoft.Reporting.WinForms.ReportDataSource(ds3.DataSetName, dataSourceListeComplement)
        Dim rd4 As New Microsoft.Reporting.WinForms.ReportDataSource(ds4.DataSetName, dataSourceListeArticleCons)
        ' The header source comes last here, but registration order has no effect because the
        ' report matches sources by dataset name.
        Dim rd5 As New Microsoft.Reporting.WinForms.ReportDataSource(_ds.DataSetName, DataSource_RapportData)

        ReportViewer1.LocalReport.DataSources.Add(rd1)
        ReportViewer1.LocalReport.DataSources.Add(rd2)
        ReportViewer1.LocalReport.DataSources.Add(rd3)
        ReportViewer1.LocalReport.DataSources.Add(rd4)
        ReportViewer1.LocalReport.DataSources.Add(rd5)

        ReportViewer1.RefreshReport()

        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing
        ' Rendering again uses the default PDF settings, since device info is Nothing.
        Dim bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)


        'TEST ECRITURE FICHIER PDF
        Dim _pdftool As New PdfTools()
        Dim pathfile As String = String.Empty
        ' Like the other three contract methods, the base name starts with Contrat_loc whatever
        ' the layout variant, so file names do not say whether the conditions or travel layout was
        ' used.
        Dim filename As String = "Contrat_loc"
        If data.NumMasterContratLocation <> String.Empty Then
            'on ajoute le n° de contrat au nom de fichier
            filename = filename + "_" + data.NumMasterContratLocation
        End If

        'On recupere le chemin d'enregistrement du fichier PDF
        pathfile = _pdftool.GetPathForSavePdf(filename)

        ' The write and display only run when PdfTools returned a non-empty path.
        If pathfile <> "" Then
            Try
                'On ecrit le fichiier PDF
                Dim fs As New IO.FileStream(pathfile, IO.FileMode.Create)
                ' Writes the complete PDF; the stream is closed on the next line before the viewer
                ' opens the file.
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

                'on affiche le document PDF
                _pdftool.AfficheDocumentPdf(pathfile)

            Catch ex As Exception
                ' The same warning text covers a failed write and a failed display of the saved
                ' PDF.
                Dim Msg = "Erreur enregistrement, document verrouillé ou ouvert par un autre programme"
                MessageBox.Show(Msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Else
            ' Reached when PdfTools gave no path; the rendered bytes are dropped and no contract
            ' file is created.
            Dim msg = "Le nom de fichier ne paut pas être vide, enregistrement impossible"
            MessageBox.Show(msg, "Document verrouillé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

End Class
