''' <summary>
''' Names a .NET source language: VB.NET is 0 and C# is 1.
''' </summary>
Public Enum DotNetType
    VBNET = 0
    CSharp = 1
End Enum
