Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace ABCP.EntityObjects

    ''' <summary>
    ''' A message between users of the program.
    ''' </summary>
    Public Class CLS_MessageInfo
        ''' <summary>
        ''' Save stores MessageType as its integer value (CInt), so the numbers given here are what
        ''' the MessageType column holds.
        ''' </summary>
        Public Enum eMessageType
            mtNONE = 0
        End Enum
        Public Enum eStatus
            ''' <summary>
            ''' Save also stores Status as an integer. A new object whose Status is never set holds
            ''' 0, which names no member here, since stSENDED is 1.
            ''' </summary>
            stSENDED = 1
        End Enum

        ''' <summary>
        ''' The text fields start as "" rather than Nothing, so Save writes empty strings for them,
        ''' not NULL, unless a caller sets them to Nothing.
        ''' </summary>
        Public Property SenderName As String = ""
        Public Property SenderId As Integer
        Public Property DestinationId As Integer
        Public Property DestinoMails As String = ""
        ''' <summary>
        ''' Defaults to the moment the object is created, not the moment Save runs.
        ''' </summary>
        Public Property InitialDate As Date = Now
        Public Property Asunto As String = ""
        Public Property HTMLField As String = ""
        Public Property MessageType As eMessageType
        Public Property NeedReadConfirmation As Boolean
        Public Property Status As eStatus
    End Class

End Namespace

Namespace ABCP.BusinessLayer

    ''' <summary>
    ''' The users' messages (table dbABCPMensajes of the Estuder database).
    ''' </summary>
    Public Class CLS_Message

        ''' <summary>
        ''' Inserts one row into dbABCPMensajes on GLOBAL.CONFIG's Estuder connection. It returns
        ''' the new row's identity, read with SCOPE_IDENTITY in the same batch.
        ''' </summary>
        Public Function Save(ByVal Info As EntityObjects.CLS_MessageInfo) As Integer
            With Info
                ' Scalar's arguments alternate between parameter name and value. @Need is the
                ' parameter for NeedReadConfirmation.
                Return CInt(CLS_Db.Scalar(LORVAVEX.PROCNASA.GLOBAL.CONFIG.EstuderConnectionString,
                    "INSERT INTO dbABCPMensajes (SenderName, SenderId, DestinationId, DestinoMails, InitialDate, Asunto, HTMLField, MessageType, NeedReadConfirmation, Status) VALUES (@SenderName, @SenderId, @DestinationId, @DestinoMails, @InitialDate, @Asunto, @HTMLField, @MessageType, @Need, @Status); SELECT CAST(SCOPE_IDENTITY() AS int)",
                    "@SenderName", .SenderName, "@SenderId", .SenderId, "@DestinationId", .DestinationId, "@DestinoMails", .DestinoMails, "@InitialDate", .InitialDate,
                    "@Asunto", .Asunto, "@HTMLField", .HTMLField, "@MessageType", CInt(.MessageType), "@Need", .NeedReadConfirmation, "@Status", CInt(.Status)))
            End With
        End Function

    End Class

End Namespace
