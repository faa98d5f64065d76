/*
 * Lists the kinds of condition a rule can test; values are set explicitly, and no member has 4 or
 * 5.
 */
namespace RuleEvaluator.Builder.ExpressionBuilders
{
    public enum ConditionTypeEnum
    {
        SOURCE = 1,
        SUBJECT = 2,
        BODY = 3,
        DESTINATION = 6,
        DEVICE_OR_PROCESS = 7,
        PROCESS = 9,
        CLASSIFICATION = 8,
        SERVICE = 10, 
        CONDITION = 11,
        PARAMETER = 12,
        INCIDENT = 13,
        TIMEFRAME = 14,
    }
}
