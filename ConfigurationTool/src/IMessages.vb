''' <summary>
''' Exposes a settable collection of messages as an untyped IList.
''' </summary>
Public Interface IMessages

    Property Messages() As IList

End Interface
