''' <summary>
''' Declares an empty public class that holds no state or behaviour.
''' </summary>
Public Class clsTSRegFile

End Class
