Imports System.Collections.Specialized
Module modGlobal
    Public strRutaConfigXML As String
    Public strRutaInicioApp As String
    Public strRutaROMs As String
    Public intDelay As Integer
    Public datosTiposROM As StringCollection
    Public datosKeysInyectores As StringCollection
    Public datosValuesInyectores As StringCollection
    Public bFormLoading As Boolean
    ''' <summary>
    ''' Indexed by injector position; column 0 is the type, column 1 is the target bin or Nothing.
    ''' </summary>
    Public TiposInyectores(,) As String
End Module
