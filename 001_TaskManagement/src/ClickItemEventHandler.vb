''' <summary>
''' Handler signature taking the raising object and a ClickItemEventArgs payload.
''' </summary>
Public Delegate Sub ClickItemEventHandler(ByVal sender As Object, ByVal e As ClickItemEventArgs)
