' Draws a weekday abbreviation in each row header instead of a row number, so a grid laid out as
' consecutive weeks reads Mon to Sun, then Mon again. Painting happens after the base row paint,
' on top of the header area. The header is widened to fit a seven-character padded row number,
' never narrowed, and each day name is placed with a fixed left offset and centred vertically.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Text

Namespace MyTemplateWeekDataGridView
''' <summary>
''' Use row index as row header
''' </summary>
Friend Class TemplateWeekDataGridView
    Inherits DataGridView

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs once per painted row, after the base class has painted it, so the text drawn here sits
    ''' over the default header.
    ''' </summary>
    Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)

        ' The width is fixed at seven characters whatever the row count. For row index 2, "3" is
        ' padded with six leading spaces to "      3". That string is only measured, never drawn.
        Dim intTotalRowCount As Integer = 7                        'Change for weekly Timetable
        Dim objSb As New StringBuilder(intTotalRowCount)
        objSb.Append(e.RowIndex + 1)
        While objSb.Length < intTotalRowCount
            objSb.Insert(0, " ")
        End While

        Dim sngSize As SizeF = e.Graphics.MeasureString(objSb.ToString(), Me.Font)
        ' The header only grows. It becomes the measured width plus 20, which leaves room for the
        ' 15-pixel left offset used below.
        If Me.RowHeadersWidth < CType(sngSize.Width + 20, Integer) Then Me.RowHeadersWidth = CType(sngSize.Width + 20, Integer)

        ' The week repeats every seven rows. Row 0 gives Mon, row 6 gives Sun, and row 8 gives 8
        ' Mod 7 = 1, which is Tue.
        Dim intRemainder As Integer = e.RowIndex Mod 7      'Change
        Select Case intRemainder
            Case 0
                ' The vertical centring uses the height of the padded number, not of the day name.
                ' For a row 22 high and text 13 high, the text starts 4.5 below the row top.
                e.Graphics.DrawString("Mon", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
            Case 1
                e.Graphics.DrawString("Tue", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
            Case 2
                e.Graphics.DrawString("Wed", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
            Case 3
                e.Graphics.DrawString("Thu", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
            Case 4
                e.Graphics.DrawString("Fri", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
            Case 5
                e.Graphics.DrawString("Sat", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
            Case 6
                e.Graphics.DrawString("Sun", Me.Font, _
                                    SystemBrushes.ControlText, _
                                    e.RowBounds.Location.X + 15, _
                                    e.RowBounds.Location.Y + ((e.RowBounds.Height - sngSize.Height) / 2))
        End Select
    End Sub     'OnRowPostPaint
End Class
End Namespace
