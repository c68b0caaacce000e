' Two button handlers. One passes the nine location fields to Master_GoodsLocation through the
' shared shp_array and copies them back only if sEntryToCus is still True after the modal dialog
' closes. The other opens a mainscreen under MainMenu and closes this form.
Imports System.IO.StreamReader
Imports system.Data.SqlClient

Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    Private Sub btLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLocation.Click
        ' Nine slots, indexes 0 to 8, one per text box; the dialog reads and writes them by this
        ' position.
        ReDim shp_array(8)
        shp_array(0) = ""
        shp_array(1) = ""
        shp_array(2) = ""
        shp_array(3) = ""
        shp_array(4) = ""
        shp_array(5) = ""
        shp_array(6) = ""
        shp_array(7) = ""
        shp_array(8) = ""

        shp_array(0) = txLocattionCode_Inv.Text
        shp_array(1) = txLocationName_Inv.Text
        shp_array(2) = txt_address.Text
        shp_array(3) = txt_district.Text
        shp_array(4) = txt_subprovince.Text
        shp_array(5) = txt_province.Text
        shp_array(6) = txt_postcode.Text
        shp_array(7) = txt_Tel.Text
        shp_array(8) = txt_Fax.Text

        sEntryToCus = True
        sFlagshp = True
        Master_GoodsLocation.ShowDialog()
        ' ShowDialog blocks, so this check sees the flag as left once the dialog has closed.
        If sEntryToCus = True Then
            txLocattionCode_Inv.Text = shp_array(0)
            txLocationName_Inv.Text = shp_array(1)
            txt_address.Text = shp_array(2)
            txt_district.Text = shp_array(3)
            txt_subprovince.Text = shp_array(4)
            txt_province.Text = shp_array(5)
            txt_postcode.Text = shp_array(6)
            txt_Tel.Text = shp_array(7)
            txt_Fax.Text = shp_array(8)
            ' Cleared so the next click starts from its own flag state.
            sEntryToCus = False
        End If
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Dim mainfrom As New mainscreen
        Try
            mainfrom.MdiParent = MainMenu
            mainfrom.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Runs even when showing mainscreen failed, after the error message.
        Me.Close()
    End Sub

End Class
