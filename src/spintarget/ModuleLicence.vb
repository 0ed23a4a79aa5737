Imports System.Management
Imports System.Net
Imports System.Collections.Specialized
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Namespace spintarget
Public Module ModuleLicence

    ''' <summary>
    ''' Joins the board serial, CPU ID and C: volume serial with "-". Each part keeps its
    ''' placeholder if WMI returns nothing, and when several rows come back the last non-null value
    ''' wins. Any exception outside the disk query returns "ERROR_HWID", which
    ''' EnvoyerDemandeDemarrage checks for.
    ''' </summary>
    Public Function GetHardwareID() As String
        Try
            Dim motherboardSN As String = "UNKNOWN-MB"
            Dim cpuID As String = "UNKNOWN-CPU"
            Dim diskSN As String = "UNKNOWN-DISK"

            ' --- Motherboard SN ---
            Dim moboSearcher As New ManagementObjectSearcher("SELECT SerialNumber FROM Win32_BaseBoard")
            For Each obj As ManagementObject In moboSearcher.Get()
                If obj("SerialNumber") IsNot Nothing Then
                    motherboardSN = obj("SerialNumber").ToString().Trim()
                End If
            Next

            ' --- CPU ID ---
            Dim cpuSearcher As New ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
            For Each obj As ManagementObject In cpuSearcher.Get()
                If obj("ProcessorId") IsNot Nothing Then
                    cpuID = obj("ProcessorId").ToString().Trim()
                End If
            Next

            ' --- Disk SN (numéro de volume du disque C:) ---
            Try
                Dim diskSearcher As New ManagementObject("Win32_LogicalDisk.DeviceID=""C:""")
                diskSearcher.Get()
                If diskSearcher("VolumeSerialNumber") IsNot Nothing Then
                    diskSN = diskSearcher("VolumeSerialNumber").ToString().Trim()
                End If
            Catch
                diskSN = "NO_DISK"
            End Try

            ' --- Nettoyage pour stabilité ---
            If motherboardSN.Contains("To be filled") Then motherboardSN = "CARTE_MERE_INCONNUE"
            ' CPU IDs that contain these patterns are replaced by one fixed label, so such
            ' machines all report the same CPU part.
            If cpuID.ToUpper().Contains("BFEBFBFF000") OrElse cpuID.ToUpper().Contains("000000000000000") Then
                cpuID = "CPU_GENERIQUE_INCONNU"
            End If

            ' --- Combinaison ---
            Return (motherboardSN & "-" & cpuID & "-" & diskSN)

        Catch ex As Exception
            Return "ERROR_HWID"
        End Try
    End Function


    ''' <summary>
    ''' Appends "_", a fixed string and the product name to the input, hashes the UTF-8 bytes with
    ''' SHA-256, and keeps the first 16 Base64 characters in uppercase. SHA-256 gives 32 bytes,
    ''' which encode to 44 Base64 characters, so Substring(0, 16) always fits. Changing the product
    ''' name changes every key.
    ''' </summary>
    Public Function GenererCle(input As String) As String
        Dim appName As String = My.Application.Info.ProductName
        Dim separateur As String = "_"
        ' SEL INVISIBLE (jamais affiché)
        Dim secret As String = "CHANGE_ME_SECRET_SALT"
        Dim nomApp As String = appName

        ' CLE = SEPARATEUR + SEL_INVISIBLE + NOM
        Dim cleSecrete As String = separateur & secret & nomApp
        Dim data As Byte() = Encoding.UTF8.GetBytes(input & cleSecrete)
        Dim hash As Byte() = SHA256.Create().ComputeHash(data)
        Return Convert.ToBase64String(hash).Substring(0, 16).ToUpper()
    End Function


    ''' <summary>
    ''' Fonction qui envoit une demande de licence a un serveur web
    ''' </summary>
    ''' <param name="nom">nom du client</param>
    ''' <param name="prenom">prenom du client</param>
    ''' <param name="email">email du client</param>
    ''' <returns></returns>
    Public Function EnvoyerDemandeDemarrage(nom As String, prenom As String, email As String) As Boolean
        Dim appName As String = My.Application.Info.ProductName
        Dim hardwareID As String = GetHardwareID()

        If hardwareID = "ERROR_HWID" Then
            MsgBox("Erreur." & vbCrLf & "Veuillez redémarrer le POSTE.")
            Return False
        End If

        Try
            ' This sets the protocol for the whole process, not just this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls13
            Using client As New WebClient()
                Dim values As New NameValueCollection()
                values("nom") = nom.Trim()
                values("prenom") = prenom.Trim()
                values("email") = email.Trim()
                values("hardwareID") = hardwareID.Trim()
                ' appName is sent lowercased here, while checkLIcence sends it unchanged.
                values("appName") = appName.Trim().ToLower()

                ' The URL is built by plain concatenation, so the serveurLicence setting must end
                ' with a path separator.
                Dim responseBytes As Byte() = client.UploadValues(My.Settings.serveurLicence & "generate_license.php", "POST", values)

                Dim responseString As String = Encoding.UTF8.GetString(responseBytes)
                Dim json As JObject = JObject.Parse(responseString)

                ' If a key is missing, ?. gives Nothing, and the status then falls through to the
                ' error branch.
                Dim status As String = json("message")?.ToString()
                Dim msgApi As String = json("msg")?.ToString()

                ' True is returned only for this exact status text; any other wording counts as a
                ' failure.
                If status = "OK: clé envoyée par email" Then
                    MessageBox.Show("Licence temporaire envoyée avec succès." & vbCrLf & vbCrLf &
                                  "Veuillez vérifier votre boîte mail.",
                                  "Licence envoyée",
                                  MessageBoxButtons.OK,
                                  MessageBoxIcon.Information)
                    Return True
                ElseIf status = "NOT FOR SALE" Then
                    MessageBox.Show(msgApi & " " & vbCrLf,
                        "LICENCE EXPIREE",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)

                    Return False
                Else
                    MessageBox.Show("Une erreur s'est produite lors de l envoi de votre demande" & vbCrLf & vbCrLf &
                                  "er votre boîte mail." & msgApi,
                                  "Erreur de demande de licence",
                                  MessageBoxButtons.OK,
                                  MessageBoxIcon.Error)
                    ' The process ends here, so the caller's own failure message never appears for
                    ' an unrecognized status.
                    Environment.Exit(0)
                    Return False
                End If
            End Using
        Catch ex As Exception
            MsgBox("Erreur lors de l'envoi de la demande : " & ex.Message)
            Return False
        End Try
    End Function

    ''' fonction qui vérifie auprès du serveur web si la licence enregistrée
    ''' est valide pour l'appName et non révoquée
    Public Function checkLIcence() As Boolean
        ' Force l'utilisation de TLS 1.2 / 1.3
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls13

        Try
            Dim verification As String = My.Settings.licence
            Dim appname As String = My.Application.Info.ProductName


            If String.IsNullOrWhiteSpace(verification) Then
                Return False
            End If

            Using client As New WebClient()
                Dim parameters As New NameValueCollection
                parameters.Add("licence", verification)
                parameters.Add("appName", appname)

                Dim response As Byte() = client.UploadValues(My.Settings.serveurLicence & "check_license.php", "POST", parameters)
                ' A response that is not a JSON object, a missing "message" or "msg" field, or an
                ' is_revoked that cannot convert to Boolean throws here or below. The Catch then
                ' reports it and returns False.
                Dim json As JObject = CType(JsonConvert.DeserializeObject(Encoding.UTF8.GetString(response)), JObject)

                If json("message").ToString() = "OK" Then
                    If CBool(json("is_revoked")) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    MessageBox.Show("Erreur API :" & Environment.NewLine & json("msg").ToString(), "Gestion licences", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la vérification :" & Environment.NewLine & Environment.NewLine & ex.Message,
                       "Gestion licences",
                       MessageBoxButtons.OK,
                       MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

End Module
End Namespace
