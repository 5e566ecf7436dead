''' <summary>
''' The main form: the user picks the working file and starts the export or import that the
''' arguments asked for.
''' </summary>
Public Class frmSync

    ''' <summary>
    ''' True only for the ExportFile function; every other function sends the find and start buttons
    ''' down the import path.
    ''' </summary>
    Private ReadOnly Property IsExport() As Boolean
        Get
            Return ApplicationManager.PerformedFunction = ApplicationManager.AppFunction.ExportFile
        End Get
    End Property

    ''' <summary>
    ''' The XML format shows the xml picture and any other format shows the csv one; the title
    ''' combines the direction, the extension and the current database name.
    ''' </summary>
    Private Sub frmSync_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If ApplicationManager.Format = ApplicationManager.FileFormat.XMLFormat Then
            picFormat.Image = My.Resources.xml
        Else
            picFormat.Image = My.Resources.csv
        End If
        Me.Text = If(IsExport, "Export ", "Import ") & ApplicationManager.Extension & " file: " & ApplicationManager.CurrentDbName
    End Sub

    ''' <summary>
    ''' Export uses a save dialog so a new file can be named, and import uses an open dialog; the
    ''' dialog starts at the typed path, and cancelling leaves that path as it was.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        Dim dialog As FileDialog
        If IsExport Then
            dialog = New SaveFileDialog
        Else
            dialog = New OpenFileDialog
        End If
        ' The extension serves as both the filter's description and its pattern.
        dialog.Filter = "*" & ApplicationManager.Extension & "|*" & ApplicationManager.Extension
        dialog.FileName = txtFile.Text
        If dialog.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = dialog.FileName
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        ' The progress bar is reset on each run because the form itself is passed to the export or
        ' import that follows.
        pbrStatus.Value = 0
        If IsExport Then
            Dim export As New ExportData
            export.DbFilename = ApplicationManager.CurrentDbName
            export.Password = ApplicationManager.Password
            export.WorkingFilename = txtFile.Text
            If export.WriteExport(Me) Then
                lblName.Text = "Exported to " & txtFile.Text
            Else
                lblName.Text = "Export failed."
            End If
            ' Leaving here keeps a finished export from also running the import steps below.
            Return
        End If

        Dim import As New ImportData
        import.DbFilename = ApplicationManager.CurrentDbName
        import.Password = ApplicationManager.Password
        import.WorkingFilename = txtFile.Text
        ' Both formats need the master connection; only CSV opens the program connection as well.
        ApplicationManager.OpenMasterConnection(ApplicationManager.CurrentDbName)
        If ApplicationManager.Format = ApplicationManager.FileFormat.CSVFormat Then
            ApplicationManager.OpenProgramConnection(ApplicationManager.CurrentDbName)
            import.ImportCSV(Me, import.WorkingFilename)
        Else
            If ApplicationManager.DefaultDistrict Is Nothing Then
                ' With no district chosen yet, the first district that the master engine lists
                ' becomes the default.
                ApplicationManager.DefaultDistrict = DD.Business.BusinessBase.GetList(Of DD.Business.District)(DD.DDApplication.Manager.MasterEngine)(0)
            End If
            import.ImportXML(Me)
        End If
        ' The message depends only on whether the working file exists, not on the import's own
        ' outcome.
        If IO.File.Exists(import.WorkingFilename) Then
            lblName.Text = "Imported " & import.WorkingFilename
        Else
            lblName.Text = "Working file not found: " & import.WorkingFilename
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
