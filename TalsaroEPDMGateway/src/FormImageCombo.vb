' Owner-drawn drop-down list that paints each entry as an optional image from an attached
' ImageList followed by its caption. Entries are ComboImageItem objects holding a caption and an
' image index. OnDrawItem reads the item being painted, draws the image, then shifts the text by
' the image width and two configurable spacings. Both constructors force owner-drawn fixed mode
' and a non-editable list, without which OnDrawItem would not be raised for items.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

''' <summary>
''' Item type for the combo: a caption plus an index into the control's ImageList, where -1 means
''' text only.
''' </summary>
Class ComboImageItem

    Dim m_Text As String
    Dim m_Index As Int32

    Property Texte() As String
        Get
            Texte = m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
        End Set
    End Property

    Property IndexImage() As Int32
        Get
            IndexImage = m_Index
        End Get
        Set(ByVal Value As Int32)
            m_Index = Value
        End Set
    End Property

    ''' <summary>
    ''' These constructors leave the index at 0, so their items still show the first image; only an
    ''' explicit -1 suppresses it.
    ''' </summary>
    Public Sub New()
        m_Text = ""
    End Sub

    Public Sub New(ByVal texte As String)
        m_Text = texte
    End Sub

    Public Sub New(ByVal texte As String, ByVal IndexImageListe As Int32)
        m_Text = texte
        m_Index = IndexImageListe
    End Sub

End Class


Public Class ImageCombo
    Inherits ComboBox

    Dim m_Imagelist As ImageList
    Dim m_SpaceImageBorder As Int32
    Dim m_SpaceImageText As Int32

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)

        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.Text = "ComboBoxImage"
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        m_SpaceImageText = 0
        m_SpaceImageBorder = 0
    End Sub


    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the windows.Forms form designer.
        InitializeComponent()

        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.Text = "ComboBoxImage"
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        m_SpaceImageText = 0
        m_SpaceImageBorder = 0

    End Sub

    Public Property ImagesListe() As ImageList
        Get
            ImagesListe = m_Imagelist
        End Get
        Set(ByVal Value As ImageList)
            m_Imagelist = Value
        End Set
    End Property

    Public Property EspacementBordureImage() As Int32
        Get
            EspacementBordureImage = m_SpaceImageBorder
        End Get
        Set(ByVal Value As Int32)
            m_SpaceImageBorder = Value
        End Set
    End Property

    Public Property EspaceImageTexte() As Int32
        Get
            EspaceImageTexte = m_SpaceImageText
        End Get
        Set(ByVal Value As Int32)
            m_SpaceImageText = Value
        End Set
    End Property

    ''' <summary>
    ''' With bounds left 0, border 2, image width 16 and text spacing 4, the image sits at x=2 and
    ''' the text at x=22. Text-only items start at left plus text spacing, without the border. Text
    ''' always starts 3 pixels below the row top.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        MyBase.OnDrawItem(e)
        e.DrawBackground()
        e.DrawFocusRectangle()
        If Not (m_Imagelist Is Nothing) Then
            Dim S As ComboImageItem = New ComboImageItem
            Dim T As Size = New Size(m_Imagelist.ImageSize)
            Dim P As Rectangle = New Rectangle
            P = e.Bounds
            Dim B As SolidBrush = New SolidBrush(e.ForeColor)

            Try
                ' Items must hold ComboImageItem objects; another type, or index -1 when there is
                ' no selection, makes this throw.
                S = Items(e.Index)


                If Not (S.IndexImage = -1) Then
                    m_Imagelist.Draw(e.Graphics, P.Left + m_SpaceImageBorder, P.Top, S.IndexImage)
                    e.Graphics.DrawString(S.Texte, e.Font, B, P.Left + T.Width + m_SpaceImageBorder + m_SpaceImageText, P.Top + 3)
                Else
                    e.Graphics.DrawString(S.Texte, e.Font, B, P.Left + m_SpaceImageText, P.Top + 3)
                End If

            Catch ex As Exception
                ' If the lookup threw, S is still the blank item created above (empty text, index
                ' 0), so image 0 is drawn with no caption.
                If Not (S.IndexImage = -1) Then
                    m_Imagelist.Draw(e.Graphics, P.Left + m_SpaceImageBorder, P.Top, S.IndexImage)
                    e.Graphics.DrawString(S.Texte, e.Font, B, P.Left + T.Width + m_SpaceImageBorder + m_SpaceImageText, P.Top + 3)
                Else
                    e.Graphics.DrawString(S.Texte, e.Font, B, P.Left + m_SpaceImageText, P.Top + 3)
                End If
            Finally
                ' The brush is created on each paint and released here on every path.
                B.Dispose()
            End Try
        End If
    End Sub


End Class
