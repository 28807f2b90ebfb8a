' Declares frmDocument with no members of its own here.
Option Explicit On

Public Class frmDocument


End Class
