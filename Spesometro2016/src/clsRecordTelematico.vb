' The fields of a telematic file's C and D records, one object per field, that frmImportaFile
' collects for each section until the E record writes them: the module (row) number, the field
' number within the module and the value as read.

Public Class FA
    ''' <summary>
    ''' The module number is an Integer and the field number a Long, so the code that builds these
    ''' objects from parsed text must convert each value into its own range.
    ''' </summary>
    Public Property FAModulo As Integer
    Public Property FACampo As Long
    ''' <summary>
    ''' The value is kept as the raw string, and any conversion to a number, date or flag is left to
    ''' the code that consumes the object.
    ''' </summary>
    Public Property FADato As String

    ''' <summary>
    ''' Stores the three arguments exactly as given, with no trimming or validation. An empty or
    ''' Nothing value is kept, and a repeated module and field pair is not detected here.
    ''' </summary>
    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        FAModulo = Modulo
        FACampo = Campo
        FADato = Valore
    End Sub
End Class

''' <summary>
''' Has the same shape as FA, including the constructor's parameter order (Modulo, Campo, Valore),
''' so the same call pattern builds any of these classes.
''' </summary>
Public Class SA
    Public Property SAModulo As Integer
    Public Property SACampo As Long
    Public Property SADato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        SAModulo = Modulo
        SACampo = Campo
        SADato = Valore
    End Sub
End Class

Public Class BL
    Public Property BLModulo As Integer
    Public Property BLCampo As Long
    Public Property BLDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        BLModulo = Modulo
        BLCampo = Campo
        BLDato = Valore
    End Sub
End Class

Public Class FE
    Public Property FEModulo As Integer
    Public Property FECampo As Long
    Public Property FEDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        FEModulo = Modulo
        FECampo = Campo
        FEDato = Valore
    End Sub
End Class

Public Class NE
    Public Property NEModulo As Integer
    Public Property NECampo As Long
    Public Property NEDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        NEModulo = Modulo
        NECampo = Campo
        NEDato = Valore
    End Sub
End Class

Public Class DF
    Public Property DFModulo As Integer
    Public Property DFCampo As Long
    Public Property DFDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        DFModulo = Modulo
        DFCampo = Campo
        DFDato = Valore
    End Sub
End Class

Public Class FR
    Public Property FRModulo As Integer
    Public Property FRCampo As Long
    Public Property FRDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        FRModulo = Modulo
        FRCampo = Campo
        FRDato = Valore
    End Sub
End Class

Public Class NR
    Public Property NRModulo As Integer
    Public Property NRCampo As Long
    Public Property NRDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        NRModulo = Modulo
        NRCampo = Campo
        NRDato = Valore
    End Sub
End Class

Public Class FN
    Public Property FNModulo As Integer
    Public Property FNCampo As Long
    Public Property FNDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        FNModulo = Modulo
        FNCampo = Campo
        FNDato = Valore
    End Sub
End Class

Public Class TU
    Public Property TUModulo As Integer
    Public Property TUCampo As Long
    Public Property TUDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        TUModulo = Modulo
        TUCampo = Campo
        TUDato = Valore
    End Sub
End Class

''' <summary>
''' None of these classes inherits from another or shares an interface. Each prefixes its property
''' names with its class name, so code that reads a collection must use the names of that specific
''' type.
''' </summary>
Public Class SE
    Public Property SEModulo As Integer
    Public Property SECampo As Long
    Public Property SEDato As String

    Public Sub New(ByVal Modulo As Integer, ByVal Campo As Long, ByVal Valore As String)
        SEModulo = Modulo
        SECampo = Campo
        SEDato = Valore
    End Sub
End Class
