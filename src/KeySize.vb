''' <summary>
''' RSA modulus lengths in bits
''' </summary>
Friend Enum KeySize
  Bits1024 = 1024
  Bits2048 = 2048
  Bits4096 = 4096
End Enum
