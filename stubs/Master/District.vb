' Stand-in for the master program's district record (tblDistrict), which can't be had here.
Imports DD.Data

Namespace Global.DD.Business

    ''' <summary>
    ''' A district, which farms are put in.
    ''' </summary>
    Public Class District
        Inherits Global.DD.Master.Business.MasterRecord

        Public Sub New()
            MyBase.New("DistrictId", New StoredProcedures(
                "INSERT INTO tblDistrict (LegacyId, LegacyDbId, DistrictId) VALUES (@LegacyId, @LegacyDbId, @DistrictId)",
                "UPDATE tblDistrict SET LegacyId = @LegacyId, LegacyDbId = @LegacyDbId WHERE DistrictId = @DistrictId",
                "DELETE FROM tblDistrict WHERE DistrictId = @DistrictId",
                "SELECT * FROM tblDistrict WHERE DistrictId = @DistrictId",
                "SELECT * FROM tblDistrict",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))
            AddFields()
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New District
        End Function

    End Class
End Namespace
