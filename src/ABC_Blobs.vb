Imports System.Configuration
Imports System.IO
Imports Azure.Storage.Blobs

''' <summary>
''' The program's files in Azure Blob storage (fuel tickets and odometer photos), in the container
''' "gasolinas" of the account named by the setting "AzureBlobs" of app.config. A file is kept
''' under Carpeta/Tipo/Nombre, e.g. "Ticket/PDF/PDF_GAS000001_1.pdf" or "Odometros/IMAGE/ODO_..._1.jpg".
''' </summary>
Public Class ABC_Blobs

    Private Const Contenedor As String = "gasolinas"

    Private Function ClienteContenedor() As BlobContainerClient
        Dim Servicio As New BlobServiceClient(ConfigurationManager.ConnectionStrings("AzureBlobs").ConnectionString)
        Return Servicio.GetBlobContainerClient(Contenedor)
    End Function

    ''' <summary>Uploads a file as Carpeta/Tipo/Nombre, replacing one of the same name.</summary>
    Public Async Function UploadFilesAsyncGasolinas(ByVal Nombre As String, ByVal Tipo As String, ByVal Contenido As Byte(), ByVal Carpeta As String) As Task
        Dim Cliente As BlobContainerClient = ClienteContenedor()
        Await Cliente.CreateIfNotExistsAsync()
        Using Flujo As New MemoryStream(Contenido)
            Await Cliente.GetBlobClient(Carpeta & "/" & Tipo & "/" & Nombre).UploadAsync(Flujo, True)
        End Using
    End Function

    ''' <summary>The content of the file at Ruta (Carpeta/Tipo/Nombre), or Nothing when there is none.</summary>
    Public Async Function GetBlobContentAsync(ByVal Ruta As String) As Task(Of Byte())
        Dim Blob As BlobClient = ClienteContenedor().GetBlobClient(Ruta)
        If Not (Await Blob.ExistsAsync()).Value Then Return Nothing
        Dim Descarga = Await Blob.DownloadContentAsync()
        Return Descarga.Value.Content.ToArray()
    End Function

End Class
