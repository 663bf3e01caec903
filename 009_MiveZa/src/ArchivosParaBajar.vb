''' <summary>
''' Returns a new list of twelve cInfFile entries on every call, identified by Name only. The
''' TAfk_Veri.dll entry also has Veri and Libr set, and Ionic.Zip has Libr set. It is the only entry
''' whose name carries a file extension. App, Peso and Fecha keep their default values.
''' </summary>
Public Class ArchivosParaBajar
    Public Shared Function lArchivos() As List(Of cInfFile)
        Dim oRet As New List(Of cInfFile)
        oRet.Add(New cInfFile With {.Name = "TalteRex"})
        oRet.Add(New cInfFile With {.Name = "CydeTra"})
        oRet.Add(New cInfFile With {.Name = "MiveZa"})
        oRet.Add(New cInfFile With {.Name = "RestSharp"})
        oRet.Add(New cInfFile With {.Name = "QRCoder"})
        oRet.Add(New cInfFile With {.Name = "TAfk_Veri.dll", .Veri = True, .Libr = True})
        oRet.Add(New cInfFile With {.Name = "Newtonsoft.Json"})
        oRet.Add(New cInfFile With {.Name = "System.Text.Encoding.CodePages"})
        oRet.Add(New cInfFile With {.Name = "System.Memory"})
        oRet.Add(New cInfFile With {.Name = "System.Buffers"})
        oRet.Add(New cInfFile With {.Name = "System.Runtime.CompilerServices.Unsafe"})
        oRet.Add(New cInfFile With {.Name = "Ionic.Zip", .Libr = True})

        Return oRet
    End Function
End Class
