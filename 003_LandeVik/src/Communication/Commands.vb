Namespace Communication
''' <summary>
''' The explicit values are the command codes exchanged with stations, so existing members must keep
''' their numbers.
''' </summary>
Public Enum Commands As Integer
    'MP104
    MP104_CONNECT = 4
    MP104_DISCONNECT = 5
    MP104_PING = 6
    MP104_ACK = 7
    MP104_NACK = 8
    MP104_STATUS = 18
    MP104_RESTART_CLIENT = 26
    MP104_CANT_REACH_CLIENT = 27
    MP104_GET_FILE = 29
    MP104_REQUEST_PING = 31
    MP104_REQUEST_CLIENT_STATUS = 32
    DISK_STATUS = 40  'Melder diskstatus med ledig plads og totale pladd
    STATUS_HARDWARE_IO = 141   'Statusen p de forskellige port

    'Parker
    PARK_COUNT = 256                'Add_Command Parker samlet antal biler i en rende
    PARK_MINMAX = 257               'Add_Command Parker angiver maksimalt antal plecere i en rende
    PARK_HYST_LH_NEAR = 258         'Angiv hvor mange ledige bør være tilbage inden boom åbnes
    PARK_HYST_LH_FAR = 259          'Add_Command Parker angiver hvor mange ledige pladser er på låget
    PARK_STATE = 260                'Add_Command Parker angiver aktuel status i rende
    PARK_LEVEL = 261                'Add_Command PARKER anviver om der må overliggere i denne rende
    PARK_COLLECT = 262              'Add_Command Parker angiver Kollektering og kapacitet
    PARK_STATUS = 263               'Add_Command Parker angiver parkeringens tilstand
End Enum
End Namespace
