' Stand-in for ComponentOne C1.Win.C1BarCode's C1BarCode control: Image is the Code 128 barcode of Text,
' BarHeight pixels high, drawn by ZXing.Net; the control shows it.
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1.Win.C1BarCode

    Public Class C1BarCode
        Inherits Control

        Private _barHeight As Integer = 30
        Private _image As Image

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Property BarHeight As Integer
            Get
                Return _barHeight
            End Get
            Set(value As Integer)
                _barHeight = value
                Redraw()
            End Set
        End Property

        ' Nothing when Text is empty or cannot be encoded.
        Public ReadOnly Property Image As Image
            Get
                Return _image
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Redraw()
        End Sub

        Private Sub Redraw()
            _image = Nothing
            If Text <> "" Then
                Try
                    ' Always encodes Code 128 and draws no caption, whatever the data; the real
                    ' control takes its symbology from its CodeType property.
                    Dim writer As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.CODE_128,
                        .Options = New ZXing.Common.EncodingOptions With {.Height = Math.Max(1, _barHeight), .Width = 1, .Margin = 0, .PureBarcode = True}}
                    _image = writer.Write(Text)
                Catch ex As ArgumentException
                End Try
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            If _image IsNot Nothing Then
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                e.Graphics.DrawImage(_image, ClientRectangle)
            End If
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
