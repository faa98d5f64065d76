namespace RuleEvaluator.Expressions
{
    using System;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents a simple ParameterExpression
    /// </summary>
    public class ParameterExpression : BaseExpression
    {
        /// <summary>
        /// The op code is kept so that the concrete expression can be built at evaluation time.
        /// </summary>
        public int _op = -1;
        
        /// <summary>
        /// This Ctor constructs an Expression from value and key
        /// </summary>
        public ParameterExpression(ConditionKey parameterKey, int op, object val)
        {
            // Zero and negative op codes are rejected here, so a bad row fails at build time
            // rather than at evaluation.
            if (op <= 0)
                throw new Exception("[ParameterExpression:ctor] - op parameter cannot be non-positive");

            this.m_key = parameterKey;
            this._op = op;
            this.m_value = val;
        }

        /// <summary>
        /// This method Evaluates if the object in the context has the desired parameter 
        /// Value
        /// </summary>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            // A new expression is built and preprocessed on every Evaluate call. Nothing from an
            // earlier call is reused.
            IExpression exp = ExpressionBuilder.GetExpressionByOperatorType(this._op, this.m_key, this.m_value);
            exp.PreProcess();
            bool res = exp.Evaluate(context);
            
            return res;
        }

        public override double ComplexityScore()
        {
            return Constants.SCORE_PARAMETER;
        }
    }
}
