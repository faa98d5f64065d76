using System;
using System.Linq;
using RuleEvaluator.Data;
using RuleEvaluator.Expressions;
using Utilities;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    /// <summary>
    /// Builds a time frame criterion: the row's Object is the time frame's tnumber.
    /// </summary>
    public class TimeFrameExpressionBuilder : ExpressionBuilder
    {
        public TimeFrameExpressionBuilder(ConditionDataDataContext cddc, ConditionKey keyType) : base(cddc, keyType)
        {
        }

        public override IExpression BuildExpression(Conditions_ArrayDB exp)
        {
            TimeFrameDB row = m_cddc.TimeFrameDBs.SingleOrDefault(tf => tf.tnumber == exp.Object);
            if (row == null)
                throw new Exception("[TimeFrameExpressionBuilder:BuildExpression] - No time frame number " + exp.Object);

            IExpression retVal = new TimeFrameExpression(m_keyType, row, TimeHelper.IsInTimeFrame);
            retVal.PreProcess();
            return retVal;
        }
    }
}
