Imports System.Security.Cryptography

Namespace samcore
    Public Interface IFirmas
        Function f_str_firmarObjeto(p_int_idObjeto As Integer, p_str_tabla As String, p_str_clave As String, p_by_adjuntos As Byte(), p_bol_sellar As Boolean, p_str_motivo As String, p_str_lugar As String) As String
    End Interface
    Public Class FabricaFirmas
        ''' <summary>
        ''' The p_str_tipo argument is never read, so every call returns a FirmaRSA tied to the
        ''' given user number.
        ''' </summary>
        Public Shared Function f_obj_obtenerFirma(p_str_tipo As String, p_int_usuario As Integer) As IFirmas
            Return New FirmaRSA With {.t_int_usuario = p_int_usuario}
        End Function
    End Class
    Public Class FirmaRSA
        Implements IFirmas
        Public t_int_usuario As Integer
        ''' <summary>
        ''' Only p_by_adjuntos is signed; the other six arguments do not affect the result.
        ''' </summary>
        Public Function f_str_firmarObjeto(p_int_idObjeto As Integer, p_str_tabla As String, p_str_clave As String, p_by_adjuntos As Byte(), p_bol_sellar As Boolean, p_str_motivo As String, p_str_lugar As String) As String Implements IFirmas.f_str_firmarObjeto
            ' The key container name is "samcore" followed by the user number, e.g. user 7 uses
            ' "samcore7", so each user keeps a separate persisted RSA key; the SHA-256 signature
            ' comes back as Base64.
            Return Convert.ToBase64String(New RSACryptoServiceProvider(New CspParameters With {.KeyContainerName = "samcore" & t_int_usuario}).SignData(p_by_adjuntos, "SHA256"))
        End Function
    End Class
End Namespace
