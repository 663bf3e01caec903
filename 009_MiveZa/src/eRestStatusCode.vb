''' <summary>
''' HTTP status codes ZohoApi compares with cRestResponse.StatusCode (the reply's code as its number text).
''' </summary>
Public Enum eRestStatusCode
    OK = 200
    BadRequest = 400
End Enum
