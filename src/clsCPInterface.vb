''' <summary>
''' Passes path-identification input to shared state: the setters store the milestone task and path
''' count, and IdentifyPaths copies three field choices from WorkingProfile before calling
''' Gather_Path_Info.
''' </summary>
Public Class clsCPInterface
    Property MilestoneTask As Object
        Get

        End Get
        Set(value As Object)
            evtTask = value
        End Set
    End Property
    Property NumPaths As Integer
        Get

        End Get
        Set(value As Integer)
            iNumPaths = value
        End Set
    End Property
    Public Sub IdentifyPaths()
        sEmptyField = WorkingProfile.cbEmptyField
        sMSIDField = WorkingProfile.cbMSIDField
        sTargetField = WorkingProfile.cbTargetField
        Gather_Path_Info(False)
    End Sub
End Class
