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
            UserData
        }
    }
}
