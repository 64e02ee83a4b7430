' Names three integer levels whose values run from 0 to 2.
Imports System.Xml.XPath

Namespace App
    Friend Enum Level2

        Level0 = 0
        Level1 = 1


        Level22 = 2
    End Enum
End Namespace
