Partial Class NewDataSet


    Partial Public Class SMSDataTable

    End Class

End Class
