' Declares an empty class, visible only inside its own assembly.
Option Strict On
Option Explicit On

Friend Class clsTreeEventHandler

End Class
