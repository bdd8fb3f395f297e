''' <summary>
''' A composite control that pairs a text box with a square button on its right and re-raises the
''' button's Click and the box's focus events as its own. TextChange carries both the box's text and
''' its Tag. It fires on every TextChanged, on every Tag set, and on losing focus when text or Tag
''' differ from the values captured at focus gain. Handlers can therefore receive TextChange once
''' per edit and once more when the box is left.
''' </summary>
Public Class TextandButton
    Public Delegate Sub bGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub bLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub bchick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Click As bchick
    Public Event LostFocus As bLostFocus
    Public Event TextChange(ByVal Text As String, ByVal Tag As String)
    Public Event GotFocus As bGotFocus
    ''' <summary>
    ''' Snapshot of the text and Tag taken in TextBox1_GotFocus; TextBox1_LostFocus compares against
    ''' it.
    ''' </summary>
    Dim bJLtext As String
    Dim bJLTag As String
    ''' <summary>
    ''' Setting a different value fires TextChanged, which raises TextChange; setting the same value
    ''' raises TextChange here, so each set reaches handlers once.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return Me.TextBox1.Text
        End Get
        Set(ByVal value As String)
            If Me.TextBox1.Text = value Then
                RaiseEvent TextChange(value, Me.TextBox1.Tag)
            Else
                Me.TextBox1.Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes the text box's Tag. Every set raises TextChange, even when the value is unchanged.
    ''' </summary>
    Public Property Tab() As String
        Get
            Return Me.TextBox1.Tag
        End Get
        Set(ByVal value As String)
            Me.TextBox1.Tag = value
            RaiseEvent TextChange(Me.TextBox1.Text, value)
        End Set
    End Property

    Private Sub TextandButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The control's height is locked to the text box height, and the button is a square of
        ' that size. For example, Width 200 and box height 20 give a 20×20 button at Left 180 and
        ' a 180-wide box.
        Me.Height = Me.TextBox1.Height
        Me.TextBox1.Left = 0
        Me.TextBox1.Top = 0
        Me.Button1.Width = Me.TextBox1.Height
        Me.Button1.Height = Me.TextBox1.Height
        Me.TextBox1.Width = Me.Width - Me.Button1.Width
        Me.Button1.Left = Me.TextBox1.Width
    End Sub
 

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RaiseEvent Click(sender, e)
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        RaiseEvent GotFocus(sender, e)
        ' The snapshot is taken after GotFocus handlers run, so changes they make become part of
        ' the baseline.
        bJLtext = Me.TextBox1.Text
        bJLTag = Me.TextBox1.Tag
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        RaiseEvent LostFocus(sender, e)
        ' Or evaluates both comparisons, and Tag is compared as a string.
        If Me.TextBox1.Text <> bJLtext Or Me.TextBox1.Tag <> bJLTag Then
            RaiseEvent TextChange(Me.TextBox1.Text, Me.TextBox1.Tag)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        RaiseEvent TextChange(Me.TextBox1.Text, Me.TextBox1.Tag)
    End Sub

    Public WriteOnly Property ReadOnlyText() As Boolean
        Set(ByVal value As Boolean)
            Me.TextBox1.ReadOnly = value
            ' BackColor is reset to white on every set, so a read-only box keeps a white
            ' background.
            Me.TextBox1.BackColor = Color.White
        End Set
    End Property
End Class
