''' <summary>
''' Declares an empty public class with no members.
''' </summary>
Public Class ShellExtension

End Class
