' Stand-in for the master program's edit dialogs, which can't be had here: one plain dialog that
' shows a record's fields in a property grid.
Imports DD.Master.Business

Namespace Global.DD.Master.UI

    ''' <summary>
    ''' Edits one record. OK saves it when it is valid and closes with DialogResult.OK; when it is
    ''' not valid (or the save fails) the dialog stays open and says why. Cancel closes with
    ''' DialogResult.Cancel.
    ''' </summary>
    Public Class frmRecord
        Inherits Form

        Private ReadOnly _record As Global.DD.Business.BusinessBase
        Private ReadOnly _message As New Label With {.Name = "lblMessage", .Dock = DockStyle.Bottom, .AutoSize = True, .ForeColor = Color.Red}

        ''' <param name="flag">The master program's option for the dialog; nothing here needs it.</param>
        Public Sub New(ByVal record As Global.DD.Business.BusinessBase, ByVal flag As Boolean)
            _record = record
            Text = record.GetType.Name
            ClientSize = New Size(460, 520)
            StartPosition = FormStartPosition.CenterScreen

            Dim ok As New Button With {.Name = "btnOK", .Text = "OK"}
            Dim cancel As New Button With {.Name = "btnCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {cancel, ok})
            ' The grid is added first so that it fills what the bottom controls leave.
            Controls.Add(New PropertyGrid With {.Name = "grdRecord", .Dock = DockStyle.Fill, .SelectedObject = record})
            Controls.Add(_message)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
            AddHandler ok.Click, AddressOf OK_Click
        End Sub

        Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)
            If Not _record.IsValid Then
                _message.Text = _record.GetBrokenRules(0).Description
                Return
            End If
            Try
                _record.ApplyChanges()
            Catch ex As Exception
                _message.Text = ex.Message
                Return
            End Try
            DialogResult = DialogResult.OK
        End Sub
    End Class

    Public Class frmCoinGroup
        Inherits frmRecord
        Public Sub New(ByVal record As CoinGroup, ByVal flag As Boolean)
            MyBase.New(record, flag)
        End Sub
    End Class

    Public Class frmCompany
        Inherits frmRecord
        Public Sub New(ByVal record As Company, ByVal flag As Boolean)
            MyBase.New(record, flag)
        End Sub
    End Class

    Public Class frmFarm
        Inherits frmRecord
        Public Sub New(ByVal record As Farm, ByVal flag As Boolean)
            MyBase.New(record, flag)
        End Sub
    End Class

    Public Class frmJobType
        Inherits frmRecord
        Public Sub New(ByVal record As JobType, ByVal flag As Boolean)
            MyBase.New(record, flag)
        End Sub
    End Class

    Public Class frmEmployeeGroup
        Inherits frmRecord
        Public Sub New(ByVal record As EmployeeGroup, ByVal flag As Boolean)
            MyBase.New(record, flag)
        End Sub
    End Class

    Public Class frmEmployee
        Inherits frmRecord
        Public Sub New(ByVal record As Employee, ByVal flag As Boolean)
            MyBase.New(record, flag)
        End Sub
    End Class
End Namespace
