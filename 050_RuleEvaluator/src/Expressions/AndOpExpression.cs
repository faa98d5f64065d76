namespace RuleEvaluator.Expressions
{
    using System;
    using System.Collections.Generic;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents an AND operator between given expressions 
    /// </summary>
    public class AndOpExpression : CompositeExpression
    {
        public AndOpExpression(params IExpression[] expressions) : base(expressions) { }
        
        /// <summary>
        /// This method evaluates if all the expressions within , Evaluate to true, which is the AND operator logic (also called intersection)
        /// </summary>
        /// <param name="context">Rule's context</param>
        /// <returns></returns>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            List<IExpression>.Enumerator it = m_expressions.GetEnumerator();
            bool evaluation = true;

            // Evaluation stops at the first false child. Children after that are never evaluated
            // for this context.
            while (evaluation && it.MoveNext())
            {
                evaluation = it.Current.Evaluate(context);
            }

            return evaluation;
        }

        public override void PreProcess()
        {
            // Sorting happens before the children are preprocessed, so it uses scores from before
            // preprocessing. The sort is unstable, so children with equal scores may change order.
            m_expressions.Sort(new ExpressionComplexityComparer());

            base.PreProcess();
        }

        public override double CompositeComplexityScore()
        {
            return Constants.SCORE_COMPOSITE_AND;
        }
    }
}
