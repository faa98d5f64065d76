using RuleEvaluator.Data;
using RuleEvaluator.Expressions;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    /// <summary>
    /// Builds source, subject, body and destination criteria: the value is the name of the row's object
    /// in dbo.Objects, or the row's own Value for a regular expression (operator 9), which names no object.
    /// </summary>
    public class ObjectExpressionBuilder : ExpressionBuilder
    {
        public ObjectExpressionBuilder(ConditionDataDataContext cddc, ConditionKey keyType) : base(cddc, keyType)
        {
        }

        public override IExpression BuildExpression(Conditions_ArrayDB exp)
        {
            object val = exp.Operator == 9 ? exp.Value : GetObjectName(exp.Object);
            IExpression retVal = GetExpressionByOperatorType(exp.Operator, val);
            retVal.PreProcess();
            return retVal;
        }
    }
}
