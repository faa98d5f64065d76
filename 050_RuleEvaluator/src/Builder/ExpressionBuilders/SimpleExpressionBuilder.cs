/*
 * Builds an expression for a single-condition record. A caller-supplied function pulls the
 * comparison value from the record, the record's operator code picks the expression type, and the
 * expression is preprocessed before return.
 */
using System;
using RuleEvaluator.Data;
using RuleEvaluator.Expressions;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    /// <summary>
    /// A simple expression builder. This Expression builder supports building expression for simple condition records which only have one condition.
    /// </summary>
	public class SimpleExpressionBuilder: ExpressionBuilder
	{
        private Func<Conditions_ArrayDB, object> m_funcRetriveValue;

        public SimpleExpressionBuilder(ConditionDataDataContext cddc, ConditionKey keyType, Func<Conditions_ArrayDB, object> funcRetriveValue)
            : base(cddc, keyType)
		{
            if (funcRetriveValue == null)
                throw new Exception("[SimpleExpressionBuilder:ctor] funcRetriveValue cannot be null");

            m_funcRetriveValue = funcRetriveValue;
		}

        public override IExpression BuildExpression(Conditions_ArrayDB exp)
        {
            // The value is always passed on as a string, even for numeric operators; a null result
            // from the function throws here.
            string val = m_funcRetriveValue(exp).ToString();
            

            // This throws if the record's operator code or the stored key is null.
            IExpression retVal = GetExpressionByOperatorType(exp.Operator, val);
            retVal.PreProcess();
            return retVal;
            
            
        }


    }
}
