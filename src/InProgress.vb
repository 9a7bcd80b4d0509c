Imports System.Windows.Forms.Application
Imports System.Drawing.Drawing2D

''' <summary>
''' This class serves to create a visual progress bar
''' Usage:  Drop the "InProgress.vb" into your project.
''' Add a Panel to the form designer, name it progressPanel
''' Add the following lines to your code:
''' Dim progress as New InProgress
''' progress.progressPanel = Me.progressPanel
''' </summary>
''' <remarks></remarks>
Public Class InProgress

    ''' <summary>
    ''' Set this to the form's panel before StartProgress; the default panel is not on any form.
    ''' </summary>
    Public progressPanel As New Panel

    Private p As Threading.Thread
    Private fColor As Drawing.Color = Color.Navy
    Private bColor As Drawing.Color = Color.Transparent
    Private pBitmap As Bitmap
    Private increment As Byte = 3
    Private plocation As Integer = 0
    Private pDirection As Boolean
    Private running As Boolean = False

    Private Sub drawIt()

        Dim progBrush As SolidBrush
        Dim gra As Graphics
        Dim rect As RectangleF
        Dim BrRight2Left As LinearGradientBrush
        Dim BrLeft2Right As LinearGradientBrush

        ' The block is a quarter of the panel wide, rounded by Integer conversion: a width of 200
        ' gives 50 and 202 gives 50.
        Dim w As Integer = progressPanel.Width / 4

        ' A Transparent background becomes the panel's own colour so the gradient fades into it.
        If bColor.Equals(Color.Transparent) Then
            bColor = progressPanel.BackColor
        End If

        pBitmap = New Bitmap(progressPanel.Width, progressPanel.Height, progressPanel.CreateGraphics)
        gra = Graphics.FromImage(pBitmap)
        rect = New RectangleF(0, 0, w, progressPanel.Height)

        ' Each brush puts the fore colour on the leading edge of the block for its direction.
        BrRight2Left = New LinearGradientBrush(rect, fColor, bColor, LinearGradientMode.Horizontal)
        BrLeft2Right = New LinearGradientBrush(rect, bColor, fColor, LinearGradientMode.Horizontal)
        progBrush = New SolidBrush(bColor)

        Do While running

            '=============================================================================================
            ' FROM LEFT TO RIGHT
            '=============================================================================================
            If pDirection = False Then
                gra.FillRectangle(BrLeft2Right, rect)

                ' The panel is drawn on its own thread, since X11 under Mono takes no drawing from
                ' two threads at once.
                ' Its Graphics is disposed at once, since Mono's finalizer may not free it safely.
                progressPanel.Invoke(New MethodInvoker(Sub()
                Using panelGraphics As Graphics = progressPanel.CreateGraphics
                panelGraphics.DrawImage(pBitmap, plocation, 0)
                ' This paints over the trail left behind the block, from the panel's left edge up
                ' to the block.
                panelGraphics.FillRectangle( _
                progBrush, 0, 0, _
                plocation - 1, progressPanel.Height)
                End Using
                                                       End Sub))

                ' With a 25 ms pause and step 3, a 200 pixel panel takes about 67 steps, roughly
                ' 1.7 seconds per sweep.
                System.Threading.Thread.Sleep(25)
                plocation = plocation + increment
                ' The block turns back only once it has fully left the right edge, and at the left
                ' edge once it is a whole block width off screen.
                If plocation >= progressPanel.Width Then
                    pDirection = True
                End If
                '=============================================================================================
                ' FROM RIGHT TO LEFT
                '=============================================================================================
            Else
                gra.FillRectangle(BrRight2Left, rect)

                progressPanel.Invoke(New MethodInvoker(Sub()
                Using panelGraphics As Graphics = progressPanel.CreateGraphics
                panelGraphics.DrawImage(pBitmap, plocation, 0)
                panelGraphics.FillRectangle( _
                progBrush, plocation + w + 1, 0, _
                progressPanel.Width - (plocation + 1), _
                progressPanel.Height)
                End Using
                                                       End Sub))

                System.Threading.Thread.Sleep(25)
                plocation = plocation - increment
                If plocation <= (0 - w) Then
                    pDirection = False
                End If

            End If
            '=============================================================================================
            ' DoEvents allows us to do other things on the UI so that the freeze isn't total
            '=============================================================================================
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Sub

    Public Sub StartProgress()

        ' drawIt runs on its own thread; running is set before Start so the loop is entered.
        p = New Threading.Thread(AddressOf drawIt)
        progressPanel.CreateGraphics.Clear(bColor)
        running = True
        p.Start()

    End Sub

    Public Sub StopProgress()

        ' This does nothing if StartProgress was never called. Position and direction are reset so
        ' the next start begins at the left, moving right.
        If p Is Nothing = False Then
            running = False
            p.Abort()
            plocation = 0
            pDirection = False
            progressPanel.Refresh()
        End If

    End Sub

    Public Property ForeColor() As Color
        Get
            Return fColor
        End Get

        Set(ByVal Value As Color)
            fColor = Value

        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return bColor
        End Get

        Set(ByVal Value As Color)
            If Value.Equals(Color.Transparent) Then
                Value = progressPanel.BackColor
            End If

            bColor = Value

        End Set
    End Property

    Public Property Speed() As Byte
        Get
            Return increment

        End Get

        Set(ByVal Value As Byte)
            ' Speed is pixels per step, kept within 1 to 5: 9 becomes 5 and 0 becomes 1.
            If Value > 5 Then Value = 5
            If Value < 1 Then Value = 1

            increment = Value

        End Set
    End Property


End Class
