Imports System.Drawing.Drawing2D

Namespace myPDMPanel
    ''' <summary>
    ''' Titled, collapsible container used as a group box by the setup pages. The title bar shows
    ''' Title (the same text as Text, which the translation replaces) and is painted from the color
    ''' and border styles. Expand = False shrinks the panel to its title bar; Expand = True reopens
    ''' it to ExpandHight. AllControlLocalize then moves the controls below each resized panel of the
    ''' same parent, so the page closes up or opens the gap.
    ''' </summary>
    Public Class UserPanel
        Inherits Panel

        ''' <summary>
        ''' Colors of the title bar. The styles without their own colors use BackColorTitle1 and
        ''' BackColorTitle2; Transparent and None leave the title bar unfilled.
        ''' </summary>
        Public Enum inColorStyle
            Standard
            isStandard
            inOfStandard
            Custom
            User
            Color
            Color1
            AllCollors
            BackColor
            Plain
            Solid
            Flat
            GradientVertic
            GradientVertical
            inLinearGradient
            Collapse_Normal
            Impossible
            Office
            Silver
            Blue
            Red
            Vert
            colorStyleOrange
            Blanc1
            Transparent
            None
        End Enum

        ''' <summary>
        ''' Shape of the border. The names fall into families: no border, title only, a line under
        ''' the title, a rounded frame and a plain frame (every other name).
        ''' </summary>
        Public Enum inBorderSyle
            [Single]
            Simple
            SimpletR
            Classic
            ClassicSolid
            FlatClassic
            Flat
            Flat2
            isFlat
            ThreeD
            XPstyle
            BoxFrame
            gbBorder
            gbBorderTitle
            BdGris1
            BdGris3
            BorderGradient
            BorderAndHeadRectPicture
            ColorStyleMod1
            CoverColor
            FullColor
            SquareWithBordurVariation
            doublw
            MkTR
            Lettres
            LettresBas
            LettresDroite
            Title
            Title1
            Title_Boder
            Title_Boder_Background
            TitleAndBacground
            eCollapsable
            RoundFrame
            RoundedRectangle
            RoundedSQLForm
            RoundedSelectedForm
            FullRounded
            FullyRounded
            Lottus
            Bottom
            BottomLeft
            Line
            LineTitle
            Line_Normal
            inFlatLine
            TitleOnly
            eOnly_Title
            None
            SansBordure
        End Enum

        Private _blExpand As Boolean = True
        Private _iExpandHight As Integer = 200
        Private _blShowHighlight As Boolean
        Private _blHighlight As Boolean
        Private _ofTitleFont As Font = New Font("Microsoft Sans Serif", 11.0!)
        Private _ocBorderColor As Color = Color.FromArgb(100, 95, 90)
        Private _iBorderWidht As Integer = 1
        Private _ocTitleColor As Color = Color.FromArgb(60, 120, 160)
        Private _ocBackColorTitle As Color = Color.Empty
        Private _ocBackColorTitle1 As Color = Color.FromArgb(255, 255, 255)
        Private _ocBackColorTitle2 As Color = Color.FromArgb(220, 220, 220)
        Private _iStepLine As Integer = 15
        Private _enColorStyle As inColorStyle = inColorStyle.Standard
        Private _enPanelStyle As inBorderSyle = inBorderSyle.[Single]
        ''' <summary>
        ''' Height before the last Expand change that AllControlLocalize has not yet passed on to
        ''' the controls below; -1 when the page already matches the panel.
        ''' </summary>
        Private _iLayoutHeight As Integer = -1
        Private _blExpanding As Boolean

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Redraws the whole panel on every resize.
        ''' </summary>
        Public Property AlwaysRefresh As Boolean
            Get
                Return Me.GetStyle(ControlStyles.ResizeRedraw)
            End Get
            Set(value As Boolean)
                Me.SetStyle(ControlStyles.ResizeRedraw, value)
            End Set
        End Property

        ''' <summary>
        ''' The title is the panel's Text, so translating Text retitles the panel.
        ''' </summary>
        Public Property Title As String
            Get
                Return Me.Text
            End Get
            Set(value As String)
                Me.Text = value
            End Set
        End Property

        Public Property TitleFont As Font
            Get
                Return _ofTitleFont
            End Get
            Set(value As Font)
                If value Is Nothing Then Return
                _ofTitleFont = value
                If Not _blExpand Then Me.SetHeight(Me.TitleHeight)
                Me.Invalidate()
            End Set
        End Property

        Public Property TitleColor As Color
            Get
                Return _ocTitleColor
            End Get
            Set(value As Color)
                _ocTitleColor = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' A single title color; when set it replaces the two-color fill of the color style.
        ''' </summary>
        Public Property BackColorTitle As Color
            Get
                Return _ocBackColorTitle
            End Get
            Set(value As Color)
                _ocBackColorTitle = value
                Me.Invalidate()
            End Set
        End Property

        Public Property BackColorTitle1 As Color
            Get
                Return _ocBackColorTitle1
            End Get
            Set(value As Color)
                _ocBackColorTitle1 = value
                Me.Invalidate()
            End Set
        End Property

        Public Property BackColorTitle2 As Color
            Get
                Return _ocBackColorTitle2
            End Get
            Set(value As Color)
                _ocBackColorTitle2 = value
                Me.Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _ocBorderColor
            End Get
            Set(value As Color)
                _ocBorderColor = value
                Me.Invalidate()
            End Set
        End Property

        Public Property BorderWidht As Integer
            Get
                Return _iBorderWidht
            End Get
            Set(value As Integer)
                _iBorderWidht = Math.Max(0, value)
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Left indent of the title text, in pixels.
        ''' </summary>
        Public Property StepLine As Integer
            Get
                Return _iStepLine
            End Get
            Set(value As Integer)
                _iStepLine = value
                Me.Invalidate()
            End Set
        End Property

        Public Property ColorStyle As inColorStyle
            Get
                Return _enColorStyle
            End Get
            Set(value As inColorStyle)
                _enColorStyle = value
                Me.Invalidate()
            End Set
        End Property

        Public Property PanelStyle As inBorderSyle
            Get
                Return _enPanelStyle
            End Get
            Set(value As inBorderSyle)
                _enPanelStyle = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Lightens the title bar while the mouse is over the panel.
        ''' </summary>
        Public Property ShowHighlight As Boolean
            Get
                Return _blShowHighlight
            End Get
            Set(value As Boolean)
                _blShowHighlight = value
                If Not value Then _blHighlight = False
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Height of the opened panel.
        ''' </summary>
        Public Property ExpandHight As Integer
            Get
                Return _iExpandHight
            End Get
            Set(value As Integer)
                _iExpandHight = value
            End Set
        End Property

        ''' <summary>
        ''' False folds the panel to its title bar, True opens it to ExpandHight. While folded, any
        ''' height given to the panel is replaced by the title bar's. The controls around are moved
        ''' by AllControlLocalize.
        ''' </summary>
        Public Property Expand As Boolean
            Get
                Return _blExpand
            End Get
            Set(value As Boolean)
                If value = _blExpand Then Return
                If _iLayoutHeight < 0 Then _iLayoutHeight = Me.Height
                _blExpand = value
                If value Then
                    Me.SetHeight(_iExpandHight)
                Else
                    Me.SetHeight(Me.TitleHeight)
                End If
                Me.Invalidate()
            End Set
        End Property

        Private ReadOnly Property TitleHeight As Integer
            Get
                Return _ofTitleFont.Height + 8
            End Get
        End Property
#End Region

#Region "Layout"
        Private Sub SetHeight(ByVal iHeight As Integer)
            _blExpanding = True
            Try
                Me.Height = iHeight
            Finally
                _blExpanding = False
            End Try
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            If Not _blExpanding AndAlso (specified And BoundsSpecified.Height) <> 0 Then
                ' A height set from outside (the designer's Size, the caller) is the new layout.
                _iLayoutHeight = -1
            End If
            If Not _blExpand Then height = Me.TitleHeight
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        ''' <summary>
        ''' Passes the height changes of the parent's panels on to the controls below them: for each
        ''' panel changed by Expand, from the top down, every other control of the parent that lay
        ''' below the panel's former bottom moves by the change. With blOnlyUserPanel only the panels
        ''' move. Example: a panel at 62 folded from 206 to 26 moves a panel at 271 up to 91.
        ''' </summary>
        Public Sub AllControlLocalize(ByVal blOnlyUserPanel As Boolean)
            Dim oParent As Control = Me.Parent
            If oParent Is Nothing Then Return
            Dim glPanels As List(Of UserPanel) = oParent.Controls.OfType(Of UserPanel)().OrderBy(Function(m1) m1.Top).ToList()
            For Each oPanel As UserPanel In glPanels
                If oPanel._iLayoutHeight < 0 Then Continue For
                Dim iDelta As Integer = oPanel.Height - oPanel._iLayoutHeight
                Dim iOldBottom As Integer = oPanel.Top + oPanel._iLayoutHeight
                oPanel._iLayoutHeight = -1
                If iDelta = 0 OrElse oPanel.Dock <> DockStyle.None AndAlso oPanel.Dock <> DockStyle.Top Then Continue For
                For Each oControl As Control In oParent.Controls
                    If oControl Is oPanel OrElse oControl.Dock <> DockStyle.None Then Continue For
                    If blOnlyUserPanel AndAlso TypeOf oControl IsNot UserPanel Then Continue For
                    If oControl.Top >= iOldBottom Then oControl.Top += iDelta
                Next
            Next
        End Sub
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim rcTitle As New Rectangle(0, 0, Math.Max(1, Me.Width), Math.Min(Me.Height, Me.TitleHeight))
            Dim blRounded As Boolean = IsRounded(_enPanelStyle)

            ' Title bar
            Dim ocColor1 As Color
            Dim ocColor2 As Color
            If GetTitleColors(ocColor1, ocColor2) Then
                If _blHighlight Then
                    ocColor1 = ControlPaint.Light(ocColor1)
                    ocColor2 = ControlPaint.Light(ocColor2)
                End If
                Using oBrush As New LinearGradientBrush(New Rectangle(0, 0, rcTitle.Width, rcTitle.Height + 1), ocColor1, ocColor2, LinearGradientMode.Vertical)
                    If blRounded Then
                        Using oPath As GraphicsPath = RoundedPath(New Rectangle(0, 0, rcTitle.Width - 1, rcTitle.Height), 8, True)
                            g.FillPath(oBrush, oPath)
                        End Using
                    Else
                        g.FillRectangle(oBrush, rcTitle)
                    End If
                End Using
            End If

            Dim ocText As Color = If(Me.Enabled, _ocTitleColor, SystemColors.GrayText)
            TextRenderer.DrawText(g, Me.Text, _ofTitleFont, New Rectangle(_iStepLine, 0, Math.Max(1, Me.Width - _iStepLine), rcTitle.Height), ocText,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)

            ' Border
            If _iBorderWidht > 0 Then
                Using oPen As New Pen(_ocBorderColor, _iBorderWidht)
                    Dim iHalf As Integer = _iBorderWidht \ 2
                    Dim rcFrame As New Rectangle(iHalf, iHalf, Me.Width - _iBorderWidht, Me.Height - _iBorderWidht)
                    Select Case _enPanelStyle
                        Case inBorderSyle.None, inBorderSyle.SansBordure, inBorderSyle.TitleOnly, inBorderSyle.eOnly_Title
                        Case inBorderSyle.Bottom, inBorderSyle.BottomLeft, inBorderSyle.Line, inBorderSyle.LineTitle, inBorderSyle.Line_Normal, inBorderSyle.inFlatLine
                            g.DrawLine(oPen, 0, rcTitle.Height - iHalf - 1, Me.Width, rcTitle.Height - iHalf - 1)
                            If _enPanelStyle = inBorderSyle.BottomLeft AndAlso _blExpand Then g.DrawLine(oPen, iHalf, rcTitle.Height, iHalf, Me.Height)
                        Case Else
                            If blRounded Then
                                Using oPath As GraphicsPath = RoundedPath(rcFrame, 8, False)
                                    g.DrawPath(oPen, oPath)
                                End Using
                            Else
                                g.DrawRectangle(oPen, rcFrame)
                            End If
                            If _blExpand Then g.DrawLine(oPen, 0, rcTitle.Height - 1, Me.Width, rcTitle.Height - 1)
                    End Select
                End Using
            End If

            ' Raises Paint for the pages' own handlers.
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>
        ''' Returns False when the title bar is left unfilled.
        ''' </summary>
        Private Function GetTitleColors(ByRef ocColor1 As Color, ByRef ocColor2 As Color) As Boolean
            If Not _ocBackColorTitle.IsEmpty Then
                ocColor1 = _ocBackColorTitle
                ocColor2 = _ocBackColorTitle
                Return True
            End If
            Select Case _enColorStyle
                Case inColorStyle.Transparent, inColorStyle.None
                    Return False
                Case inColorStyle.Red
                    ocColor1 = Color.FromArgb(250, 215, 210) : ocColor2 = Color.FromArgb(225, 140, 130)
                Case inColorStyle.Blue
                    ocColor1 = Color.FromArgb(220, 235, 250) : ocColor2 = Color.FromArgb(150, 185, 225)
                Case inColorStyle.Vert
                    ocColor1 = Color.FromArgb(225, 245, 220) : ocColor2 = Color.FromArgb(150, 205, 140)
                Case inColorStyle.colorStyleOrange
                    ocColor1 = Color.FromArgb(255, 235, 205) : ocColor2 = Color.FromArgb(245, 180, 100)
                Case inColorStyle.Silver
                    ocColor1 = Color.FromArgb(245, 245, 245) : ocColor2 = Color.FromArgb(190, 190, 195)
                Case inColorStyle.Office
                    ocColor1 = Color.FromArgb(235, 242, 250) : ocColor2 = Color.FromArgb(200, 215, 235)
                Case inColorStyle.Blanc1
                    ocColor1 = Color.White : ocColor2 = Color.White
                Case inColorStyle.Flat, inColorStyle.Plain, inColorStyle.Solid, inColorStyle.BackColor
                    ocColor1 = _ocBackColorTitle1 : ocColor2 = _ocBackColorTitle1
                Case Else
                    ocColor1 = _ocBackColorTitle1 : ocColor2 = _ocBackColorTitle2
            End Select
            Return True
        End Function

        Private Shared Function IsRounded(ByVal enStyle As inBorderSyle) As Boolean
            Select Case enStyle
                Case inBorderSyle.RoundFrame, inBorderSyle.RoundedRectangle, inBorderSyle.RoundedSQLForm, inBorderSyle.RoundedSelectedForm,
                     inBorderSyle.FullRounded, inBorderSyle.FullyRounded, inBorderSyle.Lottus
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Rectangle with rounded corners; blTopOnly rounds only the two upper ones.
        ''' </summary>
        Private Shared Function RoundedPath(ByVal rc As Rectangle, ByVal iRadius As Integer, ByVal blTopOnly As Boolean) As GraphicsPath
            Dim d As Integer = Math.Max(1, Math.Min(iRadius * 2, Math.Min(rc.Width, rc.Height)))
            Dim oPath As New GraphicsPath()
            oPath.AddArc(rc.X, rc.Y, d, d, 180, 90)
            oPath.AddArc(rc.Right - d, rc.Y, d, d, 270, 90)
            If blTopOnly Then
                oPath.AddLine(rc.Right, rc.Bottom, rc.X, rc.Bottom)
            Else
                oPath.AddArc(rc.Right - d, rc.Bottom - d, d, d, 0, 90)
                oPath.AddArc(rc.X, rc.Bottom - d, d, d, 90, 90)
            End If
            oPath.CloseFigure()
            Return oPath
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            If _blShowHighlight Then
                _blHighlight = True
                Me.Invalidate(New Rectangle(0, 0, Me.Width, Me.TitleHeight))
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            If _blHighlight Then
                _blHighlight = False
                Me.Invalidate(New Rectangle(0, 0, Me.Width, Me.TitleHeight))
            End If
        End Sub
#End Region

    End Class
End Namespace
