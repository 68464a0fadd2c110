' Stand-in for the hsProgressBar control (an outside progress-bar library). A UserControl with the members
' the controller window uses: Value, Maximum, ProgressText, ProgressState, ShowPercentage and ShowLabel
' (BorderStyle comes from UserControl). It paints a bar coloured by its state and the text centred on it.
Namespace Global.hsProgressBar

    Public Class hsProgressBar
        Inherits UserControl

        Public Enum State
            None = 0
            Normal = 1
            [Error] = 2
        End Enum

        Private mValue As Integer
        Private mMaximum As Integer = 100
        Private mText As String = ""
        Private mState As State = State.None
        Private mShowPercentage As Boolean
        Private mShowLabel As Boolean = True

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property Value As Integer
            Get
                Return mValue
            End Get
            Set(ByVal v As Integer)
                mValue = Math.Max(0, Math.Min(v, mMaximum))
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return mMaximum
            End Get
            Set(ByVal v As Integer)
                mMaximum = Math.Max(1, v)
                If mValue > mMaximum Then mValue = mMaximum
                Invalidate()
            End Set
        End Property

        Public Property ProgressText As String
            Get
                Return mText
            End Get
            Set(ByVal v As String)
                mText = If(v, "")
                Invalidate()
            End Set
        End Property

        Public Property ProgressState As State
            Get
                Return mState
            End Get
            Set(ByVal v As State)
                mState = v
                Invalidate()
            End Set
        End Property

        Public Property ShowPercentage As Boolean
            Get
                Return mShowPercentage
            End Get
            Set(ByVal v As Boolean)
                mShowPercentage = v
                Invalidate()
            End Set
        End Property

        Public Property ShowLabel As Boolean
            Get
                Return mShowLabel
            End Get
            Set(ByVal v As Boolean)
                mShowLabel = v
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r = ClientRectangle
            Dim barColor As Color = If(mState = State.Error, Color.Goldenrod, If(mState = State.Normal, Color.LimeGreen, Color.LightGray))
            Dim w As Integer = CInt(r.Width * CDbl(mValue) / mMaximum)
            Using b As New SolidBrush(barColor)
                e.Graphics.FillRectangle(b, r.X, r.Y, w, r.Height)
            End Using
            Dim txt As String = ""
            If mShowLabel Then txt = mText
            If mShowPercentage Then txt = (txt & " " & (100 * mValue \ mMaximum).ToString & "%").Trim
            If txt <> "" Then TextRenderer.DrawText(e.Graphics, txt, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

    End Class

End Namespace
