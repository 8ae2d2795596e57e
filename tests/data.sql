-- Test data: card 9001/1 with movements around 10-15 March 2024 and one today; card 9001/2 is another card.
USE prepaid;
REPLACE INTO MemberGroup VALUES (901, 'Gold');
REPLACE INTO Members VALUES (901, 901, 'M901', 'Ann', 'Lee', 2, '1990-05-04', 'ann@example.com', '021234567', '0812345678');
REPLACE INTO PrepaidCard VALUES (9001, 1, 'PC-9001', 901, '2024-01-02 09:00:00', '2024-03-16 08:30:00', NULL, 150.00);
DELETE FROM PrepaidHistory WHERE CardID = 9001;
INSERT INTO PrepaidHistory (CardID, CardProductLevelID, HistoryDate, Description, Amount) VALUES
  (9001, 1, '2024-03-09 23:59:59', 'Top up', 100),
  (9001, 1, '2024-03-10 00:00:00', 'Sale', -20),
  (9001, 1, '2024-03-15 23:59:59', 'Top up', 50),
  (9001, 1, '2024-03-16 00:00:00', 'Sale', -30),
  (9001, 2, '2024-03-12 12:00:00', 'Other card', 999),
  (9001, 1, CURDATE(), 'Top up today', 50);
