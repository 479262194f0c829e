''' <summary>
''' Small dialog that asks whether to insert or remove the row number passed to the constructor. The
''' caller reads the choice from DialogResult: OK means insert, Ignore means remove and Cancel means
''' neither.
''' </summary>
Public Class fclsInsertOrRemoveRow
    Dim intRowNo As Integer

    Public Sub New(ByVal Row As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        intRowNo = Row
    End Sub

    Private Sub fclsInsertOrRemoveRow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Appends the row number to the label's designer text, so that text must be written to end
        ' just before the number.
        lblMessageRow.Text = lblMessageRow.Text & intRowNo
        btnCancel.Enabled = True
        btnInsertRow.Enabled = True
        btnRemoveRow.Enabled = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes a form shown with ShowDialog, so each button both records
        ' the choice and dismisses the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnInsertRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertRow.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
    End Sub
End Class
