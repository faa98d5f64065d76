namespace eyeShareUiInfrastructure.Enums
{
    public class Enums
    {
        /// <summary>
        /// Which items a delete action affects.
        /// </summary>
        public enum DeleteMode
        {
            None,
            All,
            Specific
        };

        public enum UserControlType
        {
            General,
            DutyData,
            UserData,
            // A control that isn't kept in the history, one that shows data, one that edits it.
            None = General, View = DutyData, Update = UserData
        }
    }
}
