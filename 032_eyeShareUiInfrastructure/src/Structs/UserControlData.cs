/*
 * Pairs a user control's id with its control type; NavigationState keeps a history of these. The
 * parameterless constructor leaves the id null and the type at the enum's zero value.
 */
using System;

namespace eyeShareUiInfrastructure.Structs
{
    public class UserControlData

    {
        public UserControlData()
        {
        }

        public UserControlData(string id, Enums.Enums.UserControlType type)
        {
            this.id = id;
            this.type = type;
        }

        string id;

        public string Id
        {
            get { return id; }
            set { id = value; }
        }

        Enums.Enums.UserControlType type;

        public Enums.Enums.UserControlType Type
        {
            get { return type; }
            set { type = value; }
        }
    }
}
