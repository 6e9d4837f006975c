/* Stand-in for the hardware key's library (NeoKey\dmsorca64.dll of 012 and 008's key DLL).
   The key is a device that can't be had here: every call answers "key not present". */
#define KEY_NOT_PRESENT (-1)

short NeoKeyCall(int cmd, char *param1, int size1, char *param2, int size2,
                 char *param3, int size3, void *param)
{
    return KEY_NOT_PRESENT;
}

short NeoKey_GetLicense(char id, char *enable, char *single_instance, char *net_users,
                        void *expire_date, int *counter)
{
    return KEY_NOT_PRESENT;
}
