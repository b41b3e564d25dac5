''' <summary>
''' Scrolls the Items list right to left, repeating it end to end. The frame is redrawn on every
''' TickerTimer tick and moves Speed pixels each time.
''' </summary>
Public Class Ticker

    ''' <summary>
    ''' One run of ticker text with its own font face, style and brush. The font size comes from the
    ''' control height, not from the item.
    ''' </summary>
    Public Class TickerItem

        Public Text As String
        Public FontName As String
        Public FontStyle As System.Drawing.FontStyle
        Public Brush As System.Drawing.Brush

        Public Sub New(ByVal t As String, ByVal fn As String, ByVal fs As System.Drawing.FontStyle, ByVal b As System.Drawing.Brush)
            Text = t
            FontName = fn
            FontStyle = fs
            Brush = b
        End Sub

    End Class


    Private pItems As Collection
    Private pCurrentX As Integer
    Private pSpeed As Integer
    Private pSpacing As Integer

    Private Sub Ticker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pCurrentX = Width 'start the message off the right hand side of the control, keep going until eventually disappears to the left
        TickerTimer.Interval = 50
        TickerTimer.Start()
    End Sub


    Public ReadOnly Property Items() As Collection
        Get
            Return pItems
        End Get
    End Property

    ''' <summary>
    ''' Pixels moved per tick. With the 50 ms interval, 3 gives about 60 pixels per second.
    ''' </summary>
    Public Property Speed() As Integer
        Get
            Return pSpeed
        End Get
        Set(ByVal Value As Integer)
            pSpeed = Value
        End Set
    End Property

    Public Property Spacing() As Integer
        Get
            Return pSpacing
        End Get
        Set(ByVal Value As Integer)
            pSpacing = Value
        End Set
    End Property


    'draws in a bitmap offscreen then pushes that to the screen in one go
    'otherwise we get all manner of horribleness
    Private Sub TickerTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TickerTimer.Tick

        Dim index As Integer
        Dim numitems As Integer
        Dim g As Graphics
        Dim bt As Bitmap
        Dim font As System.Drawing.Font
        Dim item As TickerItem
        Dim fontsize As Integer
        Dim itemwidth As Integer
        Dim totalwidth As Integer
        Dim g2 As Graphics
        Dim drawingX As Integer

        If Me.ClientRectangle.Width > 0 And Me.ClientRectangle.Height > 0 Then

            ' With no items nothing is drawn, and pCurrentX is not advanced either.
            If pItems.Count = 0 Then Exit Sub

            bt = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
            g = Graphics.FromImage(bt)
            g2 = Me.CreateGraphics
            totalwidth = 0

            'work out how many items we can fit per screen
            For Each item In pItems
                ' The height is 90% of the control height in pixels, at least 1. For example, a
                ' height of 20 gives 18.
                fontsize = CInt(Math.Max(Height * 0.9, 1))
                font = New System.Drawing.Font(item.FontName, fontsize, item.FontStyle, GraphicsUnit.Pixel)
                itemwidth = CInt(g.MeasureString(item.Text, font).Width)
                font.Dispose()
                totalwidth += (itemwidth + pSpacing)
            Next

            ' This is how many passes of the whole list are needed to cover the width, plus 2 so
            ' the strip still fills the control while its start is off the left. For example,
            ' width 291 and totalwidth 400 give 0 + 2 = 2 passes.
            numitems = CInt(Fix(Width / totalwidth) + 2)

            ' If the control has narrowed since the last tick, restart at the new right edge
            ' instead of off screen.
            If pCurrentX > Width Then
                pCurrentX = Width
            End If

            drawingX = pCurrentX
            'keep going until we get the buffer full
            g.Clear(BackColor)
            For index = 1 To numitems
                For Each item In pItems
                    font = New System.Drawing.Font(item.FontName, fontsize, item.FontStyle, GraphicsUnit.Pixel)
                    g.DrawString(item.Text, font, item.Brush, drawingX, 0)
                    drawingX = CInt(drawingX + (g.MeasureString(item.Text, font).Width + pSpacing))
                    font.Dispose()
                Next
            Next

            g2.DrawImageUnscaled(bt, 0, 0)
            g2.Dispose()
            g.Dispose()
            bt.Dispose()

        End If

        ' The list repeats every totalwidth pixels, so -totalwidth looks the same as 0. For
        ' example, with totalwidth 400 and speed 3, going from -400 to -3 continues the scroll
        ' without a jump.
        If pCurrentX <= -totalwidth Then
            pCurrentX = -pSpeed 'start again from the right hand side of the control
        Else
            pCurrentX -= pSpeed 'keep going
        End If

    End Sub


    ''' <summary>
    ''' Hovering pauses the scroll and leaving resumes it.
    ''' </summary>
    Private Sub Ticker_Hover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        TickerTimer.Stop()
    End Sub

    Private Sub Ticker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        TickerTimer.Start()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pItems = New Collection
        ' The defaults are 3 pixels per tick and a 100 pixel gap between items.
        pSpeed = 3
        pSpacing = 100

    End Sub
End Class
