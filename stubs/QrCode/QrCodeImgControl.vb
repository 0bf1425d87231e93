' Stands in for Gma.QrCodeNet's QrCodeImgControl (Gma.QrCodeNet.Encoding.Windows.Forms), which is not
' served: a PictureBox (ISupportInitialize comes with it) that shows its Text as a QR code as soon as the
' Text is set, with the error correction level and the quiet zone it is given. QRCoder encodes the text.
Imports System.Drawing
Imports System.Windows.Forms
Imports QRCoder

Namespace Global.Gma.QrCodeNet.Encoding
    ' Numbered as QRCoder's ECCLevel, which the control hands them to.
    Public Enum ErrorCorrectionLevel
        L = 1
        M
        Q
        H
    End Enum
End Namespace

Namespace Global.Gma.QrCodeNet.Encoding.Windows.Render
    Public Enum QuietZoneModules
        Zero = 0
        Two = 2
        Four = 4
    End Enum
End Namespace

Namespace Global.Gma.QrCodeNet.Encoding.Windows.Forms
    Public Class QrCodeImgControl
        Inherits PictureBox

        Public Property ErrorCorrectLevel As ErrorCorrectionLevel = ErrorCorrectionLevel.M
        Public Property QuietZoneModule As Render.QuietZoneModules = Render.QuietZoneModules.Two

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Dibujar()
            End Set
        End Property

        ''' <summary>Draws the code into Image, as large as the control allows.</summary>
        Private Sub Dibujar()
            Using gen As New QRCodeGenerator, datos = gen.CreateQrCode(If(Text, ""), CType(ErrorCorrectLevel, QRCodeGenerator.ECCLevel))
                ' QRCoder's matrix carries a quiet zone of 4 modules each side; keep only QuietZoneModule of them.
                Dim matriz = datos.ModuleMatrix, quitar = 4 - CInt(QuietZoneModule)
                Dim n = matriz.Count - 2 * quitar
                Dim px = Math.Max(1, Math.Min(Width, Height) \ n)
                Dim bmp As New Bitmap(n * px, n * px)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    For y = 0 To n - 1
                        For x = 0 To n - 1
                            If matriz(y + quitar)(x + quitar) Then g.FillRectangle(Brushes.Black, x * px, y * px, px, px)
                        Next
                    Next
                End Using
                Image = bmp
            End Using
        End Sub
    End Class
End Namespace
