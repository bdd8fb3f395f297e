' Composite button: Button1 fills the top and Label1 a strip below it, and BResize re-lays both
' whenever the control, Button1 or the label height changes. sxRefresh and mePaint copy the part
' of a larger image lying under the control into its background. They then paint the label strip
' from that image through a colour matrix that scales red, green and blue. A keyed text store,
' bXML说明, is parsed through bXMLLei on each keyed access of the default property and handed to
' Click subscribers with the sender. Key records the first non-empty Text assigned.
Imports System.Drawing
Imports TextSet
Imports System.Runtime.InteropServices

Public Class MeButton
    Private bXML说明 As String
    ''' <summary>
    ''' Parser reused by every keyed access of the default property. Its GText is reloaded from
    ''' bXML说明 each time, so bXML说明 is the value that persists.
    ''' </summary>
    Private bXMLLei As New XMLfast类似("", "|<|>|#|;", "|#>>")
    Private bKey As String = ""

    ''' <summary>
    ''' Set while BResize runs, so Button1_Resize does not call BResize again while it is changing
    ''' Button1's size.
    ''' </summary>
    Private bButtonResize As Boolean = False

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub
    Public Property Key() As String
        Get
            Return bKey
        End Get
        Set(ByVal value As String)
            ' Only an empty key is replaced, so the first non-empty value sticks, and assigning ""
            ' leaves an empty key empty. Text's setter also writes here.
            If bKey = "" Then
                bKey = value
            End If
        End Set
    End Property

    Private Sub MeButton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The control's Left and Top are taken as coordinates in beijingtu, and Hig高差 shifts the
    ''' source rectangle vertically. A Nothing image leaves the current images unchanged.
    ''' </summary>
    Public Sub sxRefresh(ByVal beijingtu As Bitmap, Optional ByVal Hig高差 As Integer = 0)
        Dim g1 As Graphics
        Dim b1, b2 As Bitmap
        Dim ImageAttr As System.Drawing.Imaging.ImageAttributes

        If beijingtu Is Nothing Then Exit Sub

        b1 = New Bitmap(Me.Width, Me.Height)
        g1 = Graphics.FromImage(b1)

        g1.DrawImage(beijingtu, 0.0, 0.0, New RectangleF(Me.Left, Me.Top + Hig高差, Me.Width, Me.Height), GraphicsUnit.Pixel)
        g1.Dispose()
        Dim oldBack As Drawing.Image = Me.BackgroundImage
        Me.BackgroundImage = b1
        ' The old image is disposed only after it has been replaced, so the control never holds a
        ' disposed background.
        If oldBack IsNot Nothing Then oldBack.Dispose()

        ' b2 is the new background itself, so the label strip is cut from the already cropped
        ' image at Label1's own position.
        b2 = b1

        ImageAttr = New System.Drawing.Imaging.ImageAttributes

        ' Diagonal matrix: red ×0.75, green ×0.65, blue ×0.5, alpha unchanged, no offset. A pixel
        ' (200,200,200) becomes (150,130,100).
        Dim ModeArray(4)() As Single
        ModeArray(0) = New Single() {0.75, 0, 0, 0, 0}
        ModeArray(1) = New Single() {0, 0.65, 0, 0, 0}
        ModeArray(2) = New Single() {0, 0, 0.5, 0, 0}
        ModeArray(3) = New Single() {0, 0, 0, 1, 0}
        ModeArray(4) = New Single() {0, 0, 0, 0, 1}

        Dim bitmapWidth As Integer = b2.Width
        Dim bitmapHeight As Integer = b2.Height
        Dim colorMatrix As Imaging.ColorMatrix = New Imaging.ColorMatrix(ModeArray) ' 应用颜色矩阵 

        ImageAttr.SetColorMatrix(colorMatrix, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Bitmap)

        ' 创建新的bitmap 
        b1 = New Bitmap(Label1.Width, Label1.Height)
        g1 = Graphics.FromImage(b1)

        g1.DrawImage(b2, New Rectangle(0, 0, Label1.Width, Label1.Height), Label1.Left, Label1.Top, Label1.Width, Label1.Height, GraphicsUnit.Pixel, ImageAttr)
        g1.Dispose()
        ImageAttr.Dispose()
        Dim oldLabel As Drawing.Image = Label1.Image
        Label1.Image = b1
        If oldLabel IsNot Nothing Then oldLabel.Dispose()

    End Sub

    Public Property LabelHeight() As Integer
        Get
            Return Label1.Height
        End Get
        Set(ByVal value As Integer)
            Label1.Height = value
            BResize()
        End Set
    End Property
    ''' <summary>
    ''' Works like sxRefresh, but the caller supplies the top-left point in bIMG instead of the
    ''' control's Left and Top. The label text is also drawn in yellow at the strip's origin, on top
    ''' of the tinted image.
    ''' </summary>
    Public Sub mePaint(ByVal bIMG As Drawing.Image, ByVal zs左上角 As Point)
        Dim g1 As Graphics
        Dim b1 As Bitmap
        Dim b2 As Drawing.Image
        Dim ImageAttr As System.Drawing.Imaging.ImageAttributes

        b1 = New Bitmap(Me.Width, Me.Height)
        g1 = Graphics.FromImage(b1)

        g1.DrawImage(bIMG, 0.0, 0.0, New RectangleF(zs左上角.X, zs左上角.Y, Me.Width, Me.Height), GraphicsUnit.Pixel)
        g1.Dispose()
        Dim oldBack As Drawing.Image = Me.BackgroundImage
        Me.BackgroundImage = b1
        If oldBack IsNot Nothing Then oldBack.Dispose()

        b2 = bIMG

        ImageAttr = New System.Drawing.Imaging.ImageAttributes

        Dim ModeArray(4)() As Single
        ModeArray(0) = New Single() {0.75, 0, 0, 0, 0}
        ModeArray(1) = New Single() {0, 0.65, 0, 0, 0}
        ModeArray(2) = New Single() {0, 0, 0.5, 0, 0}
        ModeArray(3) = New Single() {0, 0, 0, 1, 0}
        ModeArray(4) = New Single() {0, 0, 0, 0, 1}

        Dim bitmapWidth As Integer = b2.Width
        Dim bitmapHeight As Integer = b2.Height
        Dim colorMatrix As Imaging.ColorMatrix = New Imaging.ColorMatrix(ModeArray) ' 应用颜色矩阵 

        ImageAttr.SetColorMatrix(colorMatrix, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Bitmap)

        ' 创建新的bitmap 
        b1 = New Bitmap(Label1.Width, Label1.Height)
        g1 = Graphics.FromImage(b1)

        ' Here the strip is cut from the full bIMG, so the label's offset is added to zs左上角.
        g1.DrawImage(b2, New Rectangle(0, 0, Label1.Width, Label1.Height), zs左上角.X + Label1.Left, zs左上角.Y + Label1.Top, Label1.Width, Label1.Height, GraphicsUnit.Pixel, ImageAttr)


        g1.DrawString(Label1.Text, Label1.Font, Brushes.Yellow, 0.0F, 0.0F)
        g1.Dispose()
        ImageAttr.Dispose()
        Dim oldLabel As Drawing.Image = Label1.Image
        Label1.Image = b1
        If oldLabel IsNot Nothing Then oldLabel.Dispose()
    End Sub
    Private Sub MeButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        BResize()
    End Sub

    ''' <summary>
    ''' With both ID and SX non-empty, reads or writes a single entry through SetOrGet属性. On write
    ''' it stores the parser's updated GText back. Otherwise the whole bXML说明 string is returned or
    ''' replaced.
    ''' </summary>
    Default Public Property XMl说明(ByVal ID As String, ByVal SX As String) As String
        Get
            If Not ID = "" And Not SX = "" Then
                bXMLLei.GText = bXML说明
                Return bXMLLei.SetOrGet属性(ID, SX, True)
            Else
                Return bXML说明
            End If
        End Get
        Set(ByVal Value As String)
            If Not ID = "" And Not SX = "" Then
                bXMLLei.GText = bXML说明
                bXMLLei.SetOrGet属性(ID, SX, True) = Value
                bXML说明 = bXMLLei.GText
            Else
                bXML说明 = Value
            End If
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Text = Button1.Text
        End Get
        Set(ByVal Value As String)
            Button1.Text = Value
            ' Setting the text also offers it as Key, which takes it only while Key is still
            ' empty.
            Key = Value
        End Set
    End Property

    Public Property ButtonText() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            Text = Value
        End Set
    End Property

    Public Property ButtonFont() As Font
        Get
            ' Errors are shown in a message box, and the getter then returns Nothing.
            Try
                ButtonFont = Button1.Font
            Catch ex As Exception
                MsgBox(Err.Description)
            End Try
        End Get
        Set(ByVal Value As Font)
            Try
                Button1.Font = Value
            Catch ex As Exception
                MsgBox(Err.Description)
            End Try
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return Label1.Text
        End Get
        Set(ByVal bValue As String)
            Label1.Text = bValue
        End Set
    End Property

    ''' <summary>
    ''' Button1 takes the client height minus the label and a 1-pixel gap. A 100×60 client with a
    ''' 20-pixel label gives a 39-high button and puts the label at Top 40.
    ''' </summary>
    Private Sub BResize()

        bButtonResize = True
        Button1.Location = New Point(0, 0)
        Button1.Height = Me.ClientSize.Height - Label1.Height - 1
        Button1.Width = Me.ClientSize.Width
        Label1.Width = Me.ClientSize.Width
        Label1.Top = Button1.Height + 1
        bButtonResize = False
    End Sub

    Public Delegate Sub buttonClick(ByVal sender As MeButton, ByVal e As System.EventArgs, ByVal XMLs As XMLfast类似)

    Public Event Click As buttonClick

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Subscribers get bXMLLei itself, whose GText holds the text loaded at the most recent
        ' keyed access of the default property.
        RaiseEvent Click(Me, e, bXMLLei)
    End Sub


    Private Sub Button1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Resize
        If bButtonResize = False Then
            BResize()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label1.Paint

    End Sub
End Class
