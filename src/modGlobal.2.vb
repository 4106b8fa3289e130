Imports System.Collections
Module modGlobal

    Public datosTiposROM As Specialized.StringCollection
    Public datosKeysInyectores, datosValuesInyectores As Specialized.StringCollection

    Public strRutaROMs As String = ""
    Public strRutaConfigXML As String = ""
    Public strRutaInicioApp As String = ""

    ''' <summary>
    ''' Starts as a 1x1 array rather than Nothing, though its single element is Nothing.
    ''' </summary>
    Public TiposInyectores(,) As String = New String(0, 0) {}

    Public bFormLoading As Boolean = False

    Public intDelay As Integer

End Module
