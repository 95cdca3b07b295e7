Imports System.Globalization
Imports System.Reflection

' The tests create WinForms controls, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives a control's protected event raisers as a keyboard and focus would. The tests run in the
''' invariant culture, since the grouping and NumToStr rely on ',' as the group separator.
''' </summary>
Public MustInherit Class UiTest

    Protected Sub New()
        CultureInfo.DefaultThreadCurrentCulture = CultureInfo.InvariantCulture
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    Protected Shared Sub Raise(ByVal ctl As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(ctl, New Object() {e})
    End Sub

    ''' <summary>
    ''' Presses one key; returns whether the control let it through, and if so inserts a printable
    ''' key at the caret and releases the key.
    ''' </summary>
    Protected Shared Function Press(ByVal box As TextBox, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        Raise(box, "OnKeyPress", e)
        If e.Handled Then Return False
        If Not Char.IsControl(key) Then box.SelectedText = key
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.None))
        Return True
    End Function

    Protected Shared Sub Type(ByVal box As TextBox, ByVal text As String)
        For Each c As Char In text
            Press(box, c)
        Next
    End Sub

    ''' <summary>
    ''' The text as the box shows it, with its group separators.
    ''' </summary>
    Protected Shared Function Shown(ByVal box As TextBox) As String
        Return String.Join("", box.Lines)
    End Function

    ''' <summary>
    ''' Typed text shows grouped with the caret at the end, while Text returns it ungrouped.
    ''' </summary>
    Protected Shared Sub AssertTypedGroups(ByVal box As TextBox, ByVal typed As String, ByVal shows As String)
        Type(box, typed)
        Assert.Equal(shows, Shown(box))
        Assert.Equal(typed, box.Text)
        Assert.Equal(shows.Length, box.SelectionStart)
    End Sub

    ''' <summary>
    ''' Raises Validating, then Validated when it was not cancelled; returns whether it passed.
    ''' </summary>
    Protected Shared Function Validate(ByVal box As Control) As Boolean
        Dim e As New System.ComponentModel.CancelEventArgs()
        Raise(box, "OnValidating", e)
        If Not e.Cancel Then Raise(box, "OnValidated", EventArgs.Empty)
        Return Not e.Cancel
    End Function

    ''' <summary>
    ''' The message of the box's own ErrorProvider.
    ''' </summary>
    Protected Shared Function ErrorOf(ByVal box As TextBox) As String
        Dim err As ErrorProvider = CType(box.GetType().GetField("err", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), ErrorProvider)
        Return err.GetError(box)
    End Function

    ''' <summary>
    ''' Either part's RaldeVan, bound late: empty text cancels Validating with the empty-field
    ''' error, Validated clears it, and AllowNull lets empty text pass, but not a number that is too
    ''' long.
    ''' </summary>
    Protected Shared Sub AssertEmptyCheck(ByVal b As Object, ByVal allowsNull As Object)
        Assert.False(Validate(b))
        Assert.Equal("کادر ورود اطلاعات خالی می باشد", ErrorOf(b))
        b.Text = "x"
        Assert.True(Validate(b))
        Assert.Equal("", ErrorOf(b))
        allowsNull.AllowNull = True
        Assert.True(Validate(allowsNull))
        allowsNull.Text = "1234567890123456"
        Assert.False(Validate(allowsNull))
    End Sub

    ''' <summary>
    ''' Either part's RaldeVan, bound late: Enter frames it 2 px outside each edge in HighlightColor
    ''' and applies SelectedBackColor; Leave removes the frame and restores the Window colour.
    ''' </summary>
    Protected Shared Sub AssertHighlight(ByVal b As Object)
        Using f As New Form()
            b.Highlight = True
            b.HighlightColor = Color.Red
            b.SelectedBackColor = Color.Yellow
            b.Bounds = New Rectangle(10, 20, 100, 20)
            f.Controls.Add(b)
            Raise(b, "OnEnter", EventArgs.Empty)
            Dim frame = f.Controls.OfType(Of Label)().Single()
            Assert.Equal(New Rectangle(b.Left - 2, b.Top - 2, b.Width + 4, b.Height + 4), frame.Bounds)
            Assert.Equal(Color.Red, frame.BackColor)
            Assert.Equal(Color.Yellow, b.BackColor)
            Raise(b, "OnLeave", EventArgs.Empty)
            Assert.Empty(f.Controls.OfType(Of Label)())
            Assert.Equal(SystemColors.Window, b.BackColor)
        End Using
    End Sub
End Class
