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
