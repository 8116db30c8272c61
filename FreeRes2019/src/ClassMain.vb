' Declares ClassMain, a public class with no members of its own.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Drawing.Printing

Public Class ClassMain

End Class
