''' <summary>
''' Shows barcode generation on a web page: each button builds a 200 by 50 bitmap with the barcode
''' library, saves it over a fixed file under Data, and points its image control at that file. A
''' first, non-postback load displays whatever files were saved last.
''' </summary>
Public Class TestBarCode
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Image1.ImageUrl = "~/Data/test30f9.bmp"
            Image2.ImageUrl = "~/Data/test2of5.bmp"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bm As New SoftekBarcodeMakerLib2.BarcodeMaker
        bm.Height = 50
        bm.Width = 200
        ' Code 39 uses an asterisk as its start and stop character, so the typed text is wrapped:
        ' ABC becomes *ABC*.
        bm.barcode = "*" & TextBox1.Text & "*"
        bm.Type = SoftekBarcodeMakerLib2.BarcodeType.CODE_39_Normal
        Using BarImage As System.Drawing.Bitmap = bm.MakeBarcode()

            ' Every visitor writes to this same path, so each click replaces the image that others
            ' see; the Using block releases the bitmap once it is saved.
            BarImage.Save(Server.MapPath("Data\test30f9.bmp"))
        End Using
        Image1.ImageUrl = "~/Data/test30f9.bmp"
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim bm As New SoftekBarcodeMakerLib2.BarcodeMaker
        bm.Height = 50
        bm.Width = 200
        ' The value is fixed, so this button always produces the same Interleaved 2 of 5 image.
        bm.barcode = "12348998947"
        bm.Type = SoftekBarcodeMakerLib2.BarcodeType.Interleaved_2_of_5
        Using BarImage As System.Drawing.Bitmap = bm.MakeBarcode()

            BarImage.Save(Server.MapPath("Data\test2of5.bmp"))
        End Using
        Image2.ImageUrl = "~/Data/test2of5.bmp"
    End Sub
End Class
