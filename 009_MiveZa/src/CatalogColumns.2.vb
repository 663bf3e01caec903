' Supplies fixed option catalogs as lists of cItem, one shared function per catalog, with no state
' shared between calls. Each function fills its list with a collection initializer, so entries
' keep their written order, and returns it by assigning to the function name.
Partial Public Class CatalogColumns

    ''' <summary>
    ''' Builds a new list on every call, so a caller that edits the result does not change what
    ''' later calls get.
    ''' </summary>
    Public Shared Function getColRegimen() As List(Of cItem)

        getColRegimen = New List(Of cItem) From {
            cItem.Create(StringResources.StringTable.ReadString(275473), "Nacional"),
            cItem.Create(StringResources.StringTable.ReadString(275539), "Maquinas Fiscales")
        }

    End Function

    ''' <summary>
    ''' Five entries shaped like getColRegimen's: resource-table string first, literal label second.
    ''' </summary>
    Public Shared Function getColResponsabilidades() As List(Of cItem)

        getColResponsabilidades = New List(Of cItem) From {
            cItem.Create(StringResources.StringTable.ReadString(275587), "Gran contribuyente"),
            cItem.Create(StringResources.StringTable.ReadString(275637), "Agente retenedor IVA"),
            cItem.Create(StringResources.StringTable.ReadString(275683), "Autorretenedor"),
            cItem.Create(StringResources.StringTable.ReadString(275721), "No responsable de IVA"),
            cItem.Create(StringResources.StringTable.ReadString(275777), "Régimen simple de tributación")
        }

    End Function

    ''' <summary>
    ''' The argument order differs here: the first three of the ten entries pass the literal codes
    ''' "1" to "3" as the first argument, while every second argument comes from the resource table.
    ''' </summary>
    Public Shared Function getColTipIdentificacion() As List(Of cItem)

        getColTipIdentificacion = New List(Of cItem) From {
            cItem.Create("1", StringResources.StringTable.ReadString(275845)),
            cItem.Create("2", StringResources.StringTable.ReadString(275874)),
            cItem.Create("3", StringResources.StringTable.ReadString(275915)),
            cItem.Create(StringResources.StringTable.ReadString(275956), StringResources.StringTable.ReadString(275961)),
            cItem.Create(StringResources.StringTable.ReadString(276006), StringResources.StringTable.ReadString(276011)),
            cItem.Create(StringResources.StringTable.ReadString(111624), StringResources.StringTable.ReadString(276054)),
            cItem.Create(StringResources.StringTable.ReadString(276061), StringResources.StringTable.ReadString(276066)),
            cItem.Create(StringResources.StringTable.ReadString(276085), StringResources.StringTable.ReadString(276090)),
            cItem.Create(StringResources.StringTable.ReadString(276167), StringResources.StringTable.ReadString(276172)),
            cItem.Create(StringResources.StringTable.ReadString(276205), StringResources.StringTable.ReadString(276210))
        }

    End Function

End Class
