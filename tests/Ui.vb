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
End Class
