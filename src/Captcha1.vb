Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class Captcha1



    ''' <summary>
    ''' Draws the given text in a bold font shrunk to fit the width, warps it in perspective, and
    ''' adds a confetti background and noise dots. The object owns the bitmap, and Dispose releases
    ''' it.
    ''' </summary>
    Public Class CaptchaImage


        ' The public read-only properties
        Public ReadOnly Property Text() As String
            Get
                Return Me.m_text
            End Get
        End Property
        Public ReadOnly Property Image() As Bitmap
            Get
                Return Me.m_image
            End Get
        End Property
        Public ReadOnly Property Width() As Integer
            Get
                Return Me.m_width
            End Get
        End Property
        Public ReadOnly Property Height() As Integer
            Get
                Return Me.m_height
            End Get
        End Property


        ' The text displayed in the image
        Private m_text As String

        ' The width of the image
        Private m_width As Integer

        ' The heigth of the image
        Private m_height As Integer

        ' The font family of the image
        Private familyName As String

        ' The CAPTCHA image itself
        Private m_image As Bitmap

        ' A random number generator
        Private random As New Random()


        ' Initializes a new instance of the CaptchaImage class using the
        ' specified text, width and height.
        Public Sub New(ByVal s As String, ByVal width As Integer, ByVal height As Integer)
            Me.m_text = s
            ' Dimensions are validated before drawing because GeraImagem sizes the bitmap and the
            ' random ranges from them.
            Me.SetDimensions(width, height)
            Me.GeraImagem()
        End Sub


        ' Initializes a new instance of the CaptchaImage class using the
        ' specified text, width, height and font family.
        Public Sub New(ByVal s As String, ByVal width As Integer, ByVal height As Integer, ByVal familyName As String)
            Me.m_text = s
            Me.SetDimensions(width, height)
            Me.SetFamilyName(familyName)
            Me.GeraImagem()
        End Sub

        ' This member overrides Object.Finalize.
        Protected Overrides Sub Finalize()
            Try
                ' The finalizer path never touches m_image, which may be Nothing if construction
                ' threw, and may already be finalized.
                Dispose(False)
            Finally
                MyBase.Finalize()
            End Try
        End Sub

        ' Releases all resources used by this object.
        Sub Dispose()
            GC.SuppressFinalize(Me)
            Dispose(True)
        End Sub

        ' Custom Dispose method to clean up unmanaged resources.
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only an explicit Dispose frees the bitmap. After that, the Bitmap returned by Image
            ' is unusable.
            If disposing Then
                ' Dispose of the bitmap.
                Me.m_image.Dispose()
            End If
        End Sub


        ' Private member to set the width and height of this CAPTCHA image.
        Private Sub SetDimensions(ByVal width As Integer, ByVal height As Integer)
            ' Check the width and height.
            If width <= 0 Then
                ' Zero or negative sizes are rejected so that Bitmap and Random.Next both receive
                ' positive bounds.
                Throw New ArgumentOutOfRangeException("width", width, "Argument out of range, must be greater than zero.")
            End If
            If height <= 0 Then
                Throw New ArgumentOutOfRangeException("height", height, "Argument out of range, must be greater than zero.")
            End If
            Me.m_width = width
            Me.m_height = height
        End Sub

        ' Private member to set the font used by this CAPTCHA image.
        Private Sub SetFamilyName(ByVal familyName As String)
            ' Create a temporary Font object.
            Try
                Dim font As New Font(familyName, 12.0F)
                Me.familyName = familyName
                font.Dispose()
                ' Set the font with the new specified font.
            Catch ex As Exception
                ' Use an alternate font family name.
                Me.familyName = FontFamily.GenericSerif.Name
            End Try
        End Sub

        ' Creates the CAPTCHA image based on the text specified at construction.
        Private Sub GeraImagem()
            ' Create a new 32-bit bitmap image.
            Dim PB As New Bitmap(Me.m_width, Me.m_height, PixelFormat.Format32bppArgb)
            ' Create the font to use in the CAPTCHA image.
            Dim font As Font = Nothing
            ' Create the layout information for the text.
            Dim format As StringFormat
            ' Create a graphics object from the image.
            Dim PG As Graphics = Graphics.FromImage(PB)
            ' Specify the rendering quality of the image.
            PG.SmoothingMode = SmoothingMode.AntiAlias

            ' Create a rectangle the size of the image itself.
            Dim rect As New RectangleF(0, 0, Me.m_width, Me.m_height)

            ' Create the textured, confetti background.
            Dim brush As HatchBrush = New HatchBrush(HatchStyle.SmallConfetti, Color.LightGray, Color.White)
            ' Fill in the background.
            PG.FillRectangle(brush, rect)

            ' Set the font size to the maximum size possible.
            Dim size As Single = rect.Height + 1
            ' The size starts at height + 1, so the first pass tries a size numerically equal to
            ' the height, for example 50 for a 50-pixel image.
            Dim sizef As SizeF

            ' Reduce the font size until the CAPTION fits the image.
            Do
                ' Only the width is tested. If the text never fits, the size reaches 0 and the
                ' Font constructor throws. Empty text fits on the first pass.
                size = size - 1.0F
                If font IsNot Nothing Then font.Dispose()
                font = New Font(Me.familyName, size, FontStyle.Bold)
                sizef = PG.MeasureString(Me.m_text, font)
            Loop Until sizef.Width <= rect.Width

            ' Set up the text format.
            format = New StringFormat()
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center

            ' Creates a path using the text and warp it randomly.
            Dim CAPTCHA_PATH As New System.Drawing.Drawing2D.GraphicsPath()

            CAPTCHA_PATH.AddString(Me.m_text, font.FontFamily, CType(font.Style, Integer), font.Size, rect, format)
            Dim v As Single = 4.0F
            ' Each corner moves inward by a random amount below a quarter of the side. For a width
            ' of 200, Next(200)/4 gives 0 to 49.75.
            Dim points As Drawing.PointF() = New Drawing.PointF() {New Drawing.PointF(Me.random.Next(Me.m_width) / v, Me.random.Next(Me.m_height) / v), _
                New Drawing.PointF(Me.m_width - Me.random.Next(Me.m_width) / v, Me.random.Next(Me.m_height) / v), _
                New Drawing.PointF(Me.random.Next(Me.m_width) / v, Me.m_height - Me.random.Next(Me.m_height) / v), _
                New Drawing.PointF(Me.m_width - Me.random.Next(Me.m_width) / v, Me.m_height - Me.random.Next(Me.m_height) / v)}
            Dim matrix As New Matrix()
            matrix.Translate(0.0F, 0.0F)
            ' The perspective warp maps the text rectangle onto the random quadrilateral.
            CAPTCHA_PATH.Warp(points, rect, matrix, WarpMode.Perspective, 0.0F)

            ' Draw the text.
            brush.Dispose()
            brush = New HatchBrush(HatchStyle.LargeConfetti, Color.LightGray, Color.DarkGray)
            ' The text is filled with the dark confetti brush, and the noise below reuses the same
            ' brush so the dots match the letters.
            PG.FillPath(brush, CAPTCHA_PATH)

            ' Add some random noise.
            Dim m As Integer = CType(Math.Max(rect.Width, rect.Height), Integer)
            ' The dot count is width*height/30. For 200x50 that is 10000/30, which gives 333 dots.
            ' An area under 30 draws none.
            For i As Integer = 0 To CType(CType(rect.Width * rect.Height / 30.0F, Integer) - 1, Integer)
                Dim x As Integer = Me.random.Next(CType(rect.Width, Integer))
                Dim y As Integer = Me.random.Next(CType(rect.Height, Integer))
                ' Dot size is below max(width,height)/50, so 200 gives 0 to 3 pixels. With 25 or
                ' less, CInt rounds to 0 and Next(0) returns 0.
                Dim w As Integer = Me.random.Next(CInt(m / 50.0))
                Dim h As Integer = Me.random.Next(CInt(m / 50.0))
                PG.FillEllipse(brush, x, y, w, h)
            Next i

            ' Clean up.
            font.Dispose()
            brush.Dispose()
            CAPTCHA_PATH.Dispose()
            matrix.Dispose()
            format.Dispose()
            ' The Graphics is released, but the bitmap is kept and handed out through Image.
            PG.Dispose()

            ' Set the image.
            Me.m_image = PB
        End Sub

    End Class
End Class
