' Shows a report viewer and finishes its setup on first paint. Each paint raises ViewerFormLoaded
' until mask is set; the handler zooms the viewer, sets doneit and clears the hourglass.
Option Strict On
Option Explicit On

Public Class frmCrystal
    Private mask As Boolean = False
    Private doneit As Boolean = False
    Public Event ViewerFormLoaded()

    Private Sub frmCrystal_ViewerFormLoaded() Handles Me.ViewerFormLoaded
        Me.CrystalReportViewer1.Zoom(2)
        doneit = True
        Common.Hourglass(False)
    End Sub

    Private Sub CrystalReportViewer1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles CrystalReportViewer1.Paint
        If mask Then Exit Sub
        RaiseEvent ViewerFormLoaded()
    End Sub

    Private Sub CrystalReportViewer1_ViewZoom(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ZoomEventArgs) Handles CrystalReportViewer1.ViewZoom
        ' Only a zoom after the handler has run sets mask, so later paints no longer re-raise the
        ' event.
        If doneit Then
            mask = True
        End If
    End Sub
End Class
