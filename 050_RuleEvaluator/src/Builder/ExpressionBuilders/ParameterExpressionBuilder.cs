using System;
using System.Linq;
using RuleEvaluator.Data;
using RuleEvaluator.Expressions;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    /// <summary>
    /// Builds a variable criterion: the row's Object is the global parameter's number, whose name
    /// keys the context's parameters, and Value the compared literal.
    /// </summary>
    public class ParameterExpressionBuilder : ExpressionBuilder
    {
        public ParameterExpressionBuilder(ConditionDataDataContext cddc, ConditionKey keyType) : base(cddc, keyType)
        {
        }

        public override IExpression BuildExpression(Conditions_ArrayDB exp)
        {
            GlobalParameterDB parameter = m_cddc.GlobalParameterDBs.SingleOrDefault(p => p.Number == exp.Object);
            if (parameter == null)
                throw new Exception("[ParameterExpressionBuilder:BuildExpression] - No global parameter number " + exp.Object);

            IExpression retVal = new ParameterExpression(new ConditionKey(m_keyType.ConditionType, parameter.Name), exp.Operator.GetValueOrDefault(), exp.Value);
            retVal.PreProcess();
            return retVal;
        }
    }
}
