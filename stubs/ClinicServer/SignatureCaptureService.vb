' Stand-in for the signature pad: the request's first signee signs at once, with a blank image.
Imports System.Drawing.Imaging
Imports System.IO
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SignatureCaptureController.Interface.BusinessEntities
Imports TALMEBEX.SignatureCaptureController.Interface.Services
Imports TALMEBEX.SystemAdminCSProxyService

Namespace ClinicServer
    Public Class SignatureCaptureService
        Implements ISignatureCaptureService

        Private ReadOnly _padTexts As ISystemAdminClinicService

        Public Sub New(ByVal padTexts As ISystemAdminClinicService)
            _padTexts = padTexts
        End Sub

        ''' <summary>
        ''' Shows the request's text, else the pad text of its signature type and language, with Variable put into
        ''' its {0}. Without a signee the response carries an error message and no signature.
        ''' </summary>
        Public Function GetSignature(ByVal request As SignatureRequest) As SignatureResponse Implements ISignatureCaptureService.GetSignature
            Dim response As New SignatureResponse
            Dim signee As cFamilyMember = Nothing
            Dim signees As IEnumerable(Of cFamilyMember) = TryCast(request.Signees, IEnumerable(Of cFamilyMember))
            If signees IsNot Nothing Then signee = signees.FirstOrDefault()
            If signee Is Nothing Then
                response.ErrorMessage = "There is no one in the family who may sign."
                Return response
            End If

            Dim text As String = request.SignaturePadText
            If String.IsNullOrWhiteSpace(text) Then
                Dim pad As SignaturePadDatasetEntity = _padTexts.GetSignaturePadTextByCode(request.SignatureType, request.LanguageCd)
                If pad IsNot Nothing Then
                    text = pad.SignaturePadText
                    response.SPP_ID = pad.SPP_ID
                End If
            End If

            response.FMemId = signee.ID
            response.SignaturePadText = String.Format(If(text, String.Empty), request.Variable)
            response.ImageCapture = BlankImage()
            Return response
        End Function

        Private Shared Function BlankImage() As Byte()
            Using image As New Bitmap(300, 80), canvas As Graphics = Graphics.FromImage(image), stream As New MemoryStream()
                canvas.Clear(Color.White)
                image.Save(stream, ImageFormat.Png)
                Return stream.ToArray()
            End Using
        End Function
    End Class
End Namespace
