''' <summary>
''' Arguments of an item-click event. No handler reads a member, so it carries none.
''' </summary>
Public Class ClickItemEventArgs
    Inherits EventArgs

End Class
