''' <summary>
''' MeButtonColl keeps MeButton instances in a SortedList keyed by ButtonText. It puts each one into
''' the control collection given to its constructor, stacks them vertically and forwards their
''' Click, with its XML argument, as its own Click. meButtonS owns one MeButtonColl built over its
''' own Controls and re-raises that Click as ClickButton. It also paints backgrounds by cropping a
''' shared image, first for itself and then for each button at that button's offset. Integer indexes
''' follow sorted key order, not insertion order.
''' </summary>
Public Class MeButtonColl
    Public Nodess As New SortedList
    Public Event Click As MeButton.buttonClick
    Public Event AddButton(ByVal meButtonfH As MeButton)
    Private BColl As System.Windows.Forms.Control
    Private bconctrol As System.Windows.Forms.Control.ControlCollection
    Public Function add(ByVal ButtonText As String, ByVal SuoMingText As String, ByVal xml说明 As String) As MeButton
        Dim newButton As MeButton
        newButton = New MeButton
        newButton.ButtonText = ButtonText
        newButton.LabelText = SuoMingText
        newButton.XMl说明("", "") = xml说明
        newButton.Location = New Point(0, 0)
        newButton.Visible = True
        newButton.Top = NextTop()
        ' A repeated ButtonText throws here, before the button is placed in bconctrol.
        Nodess.Add(ButtonText, newButton)
        bconctrol.Add(newButton)
        newButton.BringToFront()
        AddHandler newButton.Click, AddressOf me_Click
        Return newButton
    End Function
    Private Sub me_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal XMLs As TextSet.XMLfast类似)
        RaiseEvent Click(sender, e, XMLs)
    End Sub
    ''' <summary>
    ''' Returns the lowest bottom edge among existing buttons, or 10 when the list is empty. For
    ''' example, buttons at Top 10 and Top 40, each 30 high, give 70.
    ''' </summary>
    Private Function NextTop() As Integer
        Dim t As Integer = 10
        For Each b As MeButton In Nodess.Values
            If b.Top + b.Height > t Then t = b.Top + b.Height
        Next
        Return t
    End Function
    ''' <summary>
    ''' This add places the button at Count times its own height plus 10, counted after insertion. A
    ''' third button 30 high lands at Top 100.
    ''' </summary>
    Public Sub add(ByVal newButton As MeButton)
        If newButton IsNot Nothing Then
            ' A duplicate ButtonText throws here, before the button reaches bconctrol.
            Nodess.Add(newButton.ButtonText, newButton)
            newButton.Location = New Point(0, 0)
            newButton.Visible = True
            bconctrol.Add(newButton)
            newButton.Top = Nodess.Count * newButton.Height + 10
            newButton.BringToFront()
            AddHandler newButton.Click, AddressOf me_Click
        End If
    End Sub
    Public ReadOnly Property Nodes(ByVal key As String) As MeButton
        Get
            Return Nodess.Item(key)
        End Get
    End Property

    ''' <summary>
    ''' The index is a position in sorted key order.
    ''' </summary>
    Public ReadOnly Property Nodes(ByVal index As Integer) As MeButton
        Get
            Return Nodess.GetByIndex(index)
        End Get
    End Property

    Public Sub New(ByVal cli As System.Windows.Forms.Control.ControlCollection)
        bconctrol = cli
    End Sub
    Public Sub RemoveButton(ByVal index As Integer)
        Dim nbut As MeButton
        nbut = Nodess.GetByIndex(index)
        ' The handler is detached first, so a removed button no longer raises this collection's
        ' Click.
        RemoveHandler nbut.Click, AddressOf me_Click
        bconctrol.Remove(nbut)
        Nodess.Remove(nbut.Key)
    End Sub
    Public Sub RemoveButton(ByVal Key As String)
        Dim nbut As MeButton
        nbut = Nodess.Item(Key)
        RemoveHandler nbut.Click, AddressOf me_Click
        bconctrol.Remove(nbut)
        Nodess.Remove(Key)
    End Sub
    Public Sub Clear()
        ' Clears the entire control collection, including controls not added through this class.
        ' Handlers on the buttons are not detached.
        bconctrol.Clear()
        Nodess.Clear()
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return Nodess.Count
        End Get
    End Property
End Class
Public Class meButtonS

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    '-----------------存档的时候用-----------------
    Private WithEvents meZu As New MeButtonColl(Me.Controls) '节点集合
    '-----------------------------------
    Public Event ClickButton As MeButton.buttonClick
    ''' <summary>
    ''' Returns the collection itself, which callers use to add and enumerate buttons.
    ''' </summary>
    Public ReadOnly Property Nodes() As MeButtonColl
        Get
            Return meZu
        End Get
    End Property
    Public ReadOnly Property Nodes(ByVal Index As Integer) As MeButton
        Get
            Return meZu.Nodes(Index)
        End Get
    End Property

    Public ReadOnly Property Nodes(ByVal Key As String) As MeButton
        Get
            Return meZu.Nodes(Key)
        End Get
    End Property

    ''' <summary>
    ''' Converts a button's Top into the parent's coordinates. For example, Me.Top 50 plus button
    ''' Top 70 gives 120.
    ''' </summary>
    Public ReadOnly Property CliTop(ByVal MeButtonFH As MeButton) As Integer
        Get
            Return Me.Top + MeButtonFH.Top
        End Get
    End Property
    Private Sub meZu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal XMLs As TextSet.XMLfast类似) Handles meZu.Click
        RaiseEvent ClickButton(sender, e, XMLs)
    End Sub

    ''' <summary>
    ''' Crops a Width×Height region of bIMG, starting at zs左上角, as this control's background. Each
    ''' button is then painted from the same image, offset by its Left and Top. For example, origin
    ''' (100,20) and a button at (0,40) give (100,60).
    ''' </summary>
    Public Sub mePaint(ByVal bIMG As Image, ByVal zs左上角 As Point)

        Dim imgbj As Bitmap
        imgbj = New Bitmap(Me.Width, Me.Height)
        Using imgjx As Graphics = Graphics.FromImage(imgbj)
            imgjx.DrawImage(bIMG, 0, 0, New Rectangle(zs左上角.X, zs左上角.Y, Me.Width, Me.Height), GraphicsUnit.Pixel)
        End Using
        Dim oldBj As Image = Me.BackgroundImage
        Me.BackgroundImage = imgbj
        ' The old background is disposed only after the new one is assigned, so the control never
        ' holds a disposed image.
        If oldBj IsNot Nothing Then oldBj.Dispose()
        If meZu.Count > 0 Then
            Dim i As Integer
            For i = 0 To meZu.Count - 1
                meZu.Nodes(i).mePaint(bIMG, New Point(zs左上角.X + meZu.Nodes(i).Left, zs左上角.Y + meZu.Nodes(i).Top))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Crops beijingtu at this control's own Left and Top, so beijingtu is expected in the parent's
    ''' coordinates. Buttons then crop from the newly built background rather than the original. A
    ''' Nothing image does nothing.
    ''' </summary>
    Public Sub sxRefresh(ByVal beijingtu As Bitmap, Optional ByVal Hig高差 As Integer = 0)
        If beijingtu IsNot Nothing Then
            Dim imgbj As Bitmap
            imgbj = New Bitmap(Me.Width, Me.Height)
            Using imgjx As Graphics = Graphics.FromImage(imgbj)
                imgjx.DrawImage(beijingtu, 0, 0, New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height), GraphicsUnit.Pixel)
            End Using
            Dim oldBj As Image = Me.BackgroundImage
            Me.BackgroundImage = imgbj
            If oldBj IsNot Nothing Then oldBj.Dispose()
            If meZu.Count > 0 Then
                Dim i As Integer
                For i = 0 To meZu.Count - 1
                    meZu.Nodes(i).sxRefresh(imgbj, 0)
                Next
            End If
        End If
    End Sub
    Public Sub clear()
        meZu.Clear()
        Return
    End Sub

    Public Sub RemoveButton(ByVal index As Integer)
        meZu.RemoveButton(index)
    End Sub
    Public Sub RemoveButton(ByVal Key As String)
        meZu.RemoveButton(Key)
    End Sub
    Private Sub meButtonS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub meButtonS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub
End Class
