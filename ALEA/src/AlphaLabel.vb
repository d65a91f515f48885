' A user control shows text in Label1 with a selection bar, picSelectedBar, and fades the text by
' alpha according to whether it is selected and active. Each property keeps its value in a backing
' field and copies it to the inner label, passing colours through MakeAlpha. Clicking the active
' label, directly or through PerformClick, selects it and raises ControlClick. Hovering brightens
' the text and leaving restores it, but only while Active is true.
Imports System.ComponentModel

Public Class AlphaLabel
    Inherits System.Windows.Forms.UserControl

    Private _BackColor As Color
    Private _ForeColor As Color
    Private _InactiveColor As Color
    Private _text As String
    Private _font As Font
    Private _selected As Boolean
    Private _Active As Boolean
    Private _align As ContentAlignment
    ''' <summary>
    ''' Alpha 255 draws the text fully opaque and 150 draws it partly transparent. For example,
    ''' MakeAlpha(150, Color.Red) gives ARGB (150, 255, 0, 0).
    ''' </summary>
    Private Const AlphaSelect As Integer = 255
    Private Const AlphaUnSelect As Integer = 150
    Public Event ControlClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    
    ''' <summary>
    ''' Runs the same path as a real click, so an inactive control ignores it and raises no event.
    ''' </summary>
    Public Sub PerformClick()
        If Active Then
            Label1_Click(Label1, EventArgs.Empty)
        End If
    End Sub

    <Category("Configs"), Browsable(True)> Public Property myBackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Color)
            _BackColor = Value
            MyBase.BackColor = Value
            Me.Label1.BackColor = Value
            MyBase.Invalidate()
        End Set
    End Property

    <Category("Configs"), Browsable(True)> Public Property myForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Color)
            _ForeColor = Value
            ' The alpha follows only Selected here, so setting this while inactive replaces the
            ' inactive colour on the label.
            If Selected Then
                MyBase.ForeColor = MakeAlpha(AlphaSelect, Value)
                Me.Label1.ForeColor = MakeAlpha(AlphaSelect, Value)
            Else
                MyBase.ForeColor = MakeAlpha(AlphaUnSelect, Value)
                Me.Label1.ForeColor = MakeAlpha(AlphaUnSelect, Value)
            End If
        End Set
    End Property

    <Category("Configs"), Browsable(True)> Public Property myInactiveColor() As Color
        Get
            Return _InactiveColor
        End Get
        Set(ByVal Value As Color)
            _InactiveColor = Value
            ' While active, the new inactive colour is only stored, and the label keeps its
            ' foreground colour until Active becomes false.
            If Active Then
                MyBase.ForeColor = MakeAlpha(If(Selected, AlphaSelect, AlphaUnSelect), myForeColor)
                Me.Label1.ForeColor = MakeAlpha(If(Selected, AlphaSelect, AlphaUnSelect), myForeColor)
            Else
                MyBase.ForeColor = MakeAlpha(AlphaUnSelect, Value)
                Me.Label1.ForeColor = MakeAlpha(AlphaUnSelect, Value)
            End If
        End Set
    End Property


    <Category("Configs"), Browsable(True)> Public Property myText() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
            Me.Label1.Text = Value
        End Set
    End Property


    <Category("Configs"), Browsable(True)> Public Property myFont() As Font
        Get
            Return _font
        End Get
        Set(ByVal Value As Font)
            _font = Value
            Me.Label1.Font = Value
        End Set
    End Property


    <Category("Configs"), Browsable(True)> Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal Value As Boolean)
            ' When inactive, the new value is dropped, so _selected keeps its old value while the
            ' bar is hidden.
            If Active Then
                _selected = Value
                Me.picSelectedBar.Visible = Value
                If Value Then
                    Me.Label1.ForeColor = MakeAlpha(AlphaSelect, myForeColor)
                Else
                    Me.Label1.ForeColor = MakeAlpha(AlphaUnSelect, myForeColor)
                End If
            Else
                Me.picSelectedBar.Visible = False
            End If
        End Set
    End Property

    <Category("Configs"), Browsable(True)> Public Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal Value As Boolean)
            _Active = Value
            ' Going inactive shows the inactive colour at full alpha with an arrow cursor. Going
            ' active shows the foreground at the unselected alpha with a hand cursor, whatever
            ' _selected holds.
            If Value = False Then
                Me.Label1.ForeColor = MakeAlpha(AlphaSelect, myInactiveColor)
                MyBase.Cursor = Cursors.Arrow
                Me.Label1.Cursor = Cursors.Arrow
            Else
                Me.Label1.ForeColor = MakeAlpha(AlphaUnSelect, myForeColor)
                MyBase.Cursor = Cursors.Hand
                Me.Label1.Cursor = Cursors.Hand
            End If

        End Set
    End Property


    <Category("Configs"), Browsable(True)> Public Property Align() As ContentAlignment
        Get
            Return _align
        End Get
        Set(ByVal Value As ContentAlignment)
            _align = Value
            Me.Label1.TextAlign = Value
        End Set
    End Property


    ''' <summary>
    ''' The alpha of SolidColor is discarded, and only its red, green and blue bytes are reused with
    ''' AlphaLevel.
    ''' </summary>
    Private Function MakeAlpha(ByVal AlphaLevel As Integer, ByVal SolidColor As Color) As Color
        Dim R, G, B As Integer
        R = SolidColor.R
        G = SolidColor.G
        B = SolidColor.B
        Return Color.FromArgb(AlphaLevel, R, G, B)
    End Function

    ''' <summary>
    ''' Hover always uses opaque Azure, whatever myForeColor is.
    ''' </summary>
    Private Sub Label1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseEnter
        If Active = True Then
            Me.Label1.ForeColor = MakeAlpha(AlphaSelect, Color.Azure)
        End If
    End Sub
    ''' <summary>
    ''' Restores the colour that Selected implies, undoing the hover tint.
    ''' </summary>
    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Active = True Then
            If Selected Then
                Me.Label1.ForeColor = MakeAlpha(AlphaSelect, myForeColor)
            Else
                Me.Label1.ForeColor = MakeAlpha(AlphaUnSelect, myForeColor)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only ever sets Selected to true and never clears it. The event carries this control as
    ''' sender rather than Label1.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        If Active = True Then
            Me.Selected = True
            RaiseEvent ControlClick(Me, e)
        End If
    End Sub
End Class
