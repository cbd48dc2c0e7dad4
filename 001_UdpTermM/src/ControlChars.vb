''' <summary>
''' The control characters that WriteToSlave puts in place of the ~XX escapes of the ASCII send
''' box. Inside the project this class stands for Microsoft.VisualBasic.ControlChars, so it also
''' holds the members that Form1 takes from there, with the same values.
''' </summary>
Public NotInheritable Class ControlChars
    Public Const NullChar As Char = ChrW(0)
    Public Const Soh As Char = ChrW(1)
    Public Const Stx As Char = ChrW(2)
    Public Const Etx As Char = ChrW(3)
    Public Const Ack As Char = ChrW(6)
    Public Const Lf As Char = ChrW(10)
    Public Const Cr As Char = ChrW(13)
    Public Const CrLf As String = ChrW(13) & ChrW(10)
    Public Const Nak As Char = ChrW(21)
    Public Const Esc As Char = ChrW(27)
End Class
