namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Names of the fields of the user's XML settings file read through
    /// IServiceInstaller.GetGenericXMLChampString (the member name is the node name).
    /// </summary>
    public enum GenericXmlFieldNameEnum
    {
        RegisterUserPwd
    }
}
