Imports System.Drawing
Imports System.Windows.Forms
Imports System.Text

Namespace MyDataGridView
''' <summary>
''' Use row index as row header
''' </summary>
Friend Class MyDataGridView
    Inherits DataGridView

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Mono raises no cell mouse-up or cell click for a row header or the top-left corner, and does
    ''' not make a clicked row current, as Windows does; there the grid gives them itself. Mono's own
    ''' OnCell methods need a real cell, so the handlers are called from the grid's event list.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        Dim objHit As HitTestInfo = HitTest(e.X, e.Y)
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso _
            (objHit.Type = DataGridViewHitTestType.RowHeader Or objHit.Type = DataGridViewHitTestType.TopLeftHeader) Then
            If objHit.RowIndex >= 0 Then
                ' Mono moves the current cell as a plain click does, dropping the rows chosen with
                ' Shift or Ctrl; Windows keeps them, so they are selected again.
                Dim ltSelectedRows As New List(Of DataGridViewRow)(SelectedRows.Cast(Of DataGridViewRow))
                SetCurrentCellAddressCore(0, objHit.RowIndex, False, False, True)
                ltSelectedRows.ForEach(Sub(objRow) objRow.Selected = True)
            End If
            ' As on Windows, the click comes before the release.
            If e.Button = MouseButtons.Left Then
                CType(Events(GridEventKey("CellClickEvent")), DataGridViewCellEventHandler)?.Invoke(Me, New DataGridViewCellEventArgs(-1, objHit.RowIndex))
            End If
            CType(Events(GridEventKey("CellMouseUpEvent")), DataGridViewCellMouseEventHandler)?.Invoke(Me, New DataGridViewCellMouseEventArgs(-1, objHit.RowIndex, e.X, e.Y, e))
        End If
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' Mono keeps a list's old position when the grid is bound to that list again after rows were
    ''' removed, and throws where that position no longer exists; there a new binding context
    ''' starts the list afresh.
    ''' </summary>
    Public Shadows Property DataSource() As Object
        Get
            Return MyBase.DataSource
        End Get
        Set(ByVal value As Object)
            If Type.GetType("Mono.Runtime") IsNot Nothing Then BindingContext = New BindingContext
            MyBase.DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' The key under which DataGridView keeps the handlers of the named event.
    ''' </summary>
    Private Function GridEventKey(ByVal strName As String) As Object
        Return GetType(DataGridView).GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
    End Function

    Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)

        ' Despite its name, this holds the digit count of RowCount. For 120 rows it is 3, so row 7
        ' is padded to "  7" and all numbers align.
        Dim intTotalRowCount As Integer = Me.RowCount.ToString.Length
        Dim objSb As New StringBuilder(intTotalRowCount)
        objSb.Append(e.RowIndex + 1)
        While objSb.Length < intTotalRowCount
            objSb.Insert(0, " ")
        End While

        Dim sngSize As SizeF = e.Graphics.MeasureString(objSb.ToString(), Me.Font)
        ' The header only ever widens, never shrinks, and always stays 20 pixels wider than the
        ' measured number. The number is drawn 15 pixels in.
        If Me.RowHeadersWidth < CType(sngSize.Width + 20, Integer) Then Me.RowHeadersWidth = CType(sngSize.Width + 20, Integer)

        ' The text is centred vertically in the row by offsetting it by half of the spare height.
        e.Graphics.DrawString(objSb.ToString(), Me.Font, _
                              SystemBrushes.ControlText, _
                              e.RowBounds.Location.X + 15, _
                              e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
    End Sub
End Class
End Namespace
