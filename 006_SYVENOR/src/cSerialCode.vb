' The serial code object of the licence module: modLicence only creates it (New), no member of it is used.
Friend Class cSerialCode
End Class
