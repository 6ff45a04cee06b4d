' Stand-in for the clock vendor's SDK (org.cesar.dmplight.watchComm), which is not to be had:
' the protocol ids of the clock models. 4, 6, 5 and 12 are the ids that FenroVan's model list
' binds; LI, MD1704 and PONTO4ONLINE are the names FenroVan gives 5.
Namespace api

    Public Enum WatchProtocolType As Integer
        LI = 5
        MD1704 = 5
        PONTO4ONLINE = 5
        comprovap = 7
        control_id = 8
        padron = 9
        madis = 10
    End Enum

End Namespace
