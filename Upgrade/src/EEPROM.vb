''' <summary>
''' Declares a public class that currently holds no fields, methods or behavior.
''' </summary>
Public Class EEPROM

End Class
